# Sourced by test.sh and start.sh: starts CUPS and adds the label printer's stand-in, the queue
# "PDF" that turns each printed page into a PDF in $HOME/PDF, when they are missing.
cups_up() { lpstat -r 2>/dev/null | grep -q "scheduler is running"; }
if ! cups_up; then
    /usr/sbin/cupsd
    for _ in $(seq 50); do cups_up && break; sleep 0.1; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
fi
