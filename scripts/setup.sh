#!/bin/bash
# One-time setup of a fresh Debian machine: Mono (Windows Forms, System.Drawing, Visual Basic's
# runtime), Xvfb for a screen, and the label printer's stand-in (CUPS with cups-pdf).
set -e
apt-get update
DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb cups printer-driver-cups-pdf poppler-utils
