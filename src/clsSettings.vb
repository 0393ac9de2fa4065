''' <summary>
''' Holds the user's label-printing and window preferences in private fields. The constructor loads
''' every one of them from the per-user store used by VB's GetSetting/SaveSetting (the registry),
''' and SaveSettings writes them all back under the same application and section names. Callers read
''' and change values through properties that only pass values through, with no validation, so
''' nothing persists until SaveSettings runs. RestoreDefaults resets the fields in memory only and
''' queries the system default printer through DefaultPrinterName. The eight header strings live in
''' one labelHeaders object that LabelHeaders hands out by reference.
''' </summary>
Public Class clsSettings
    Dim dt As DataTable
    ''' <summary>
    ''' The constructor overwrites every initializer from here down to _DoubleDownOrientation, so
    ''' the load fallbacks and RestoreDefaults, not these literals, decide the values a new user
    ''' actually sees.
    ''' </summary>
    Dim openFilePth As String = "0"
    Dim labelsPrint As String = "0"
    Dim printerDef As String = "C:\Program Files\BraviNor.com, Inc\Touch-n-Print"
    Dim labelWid As Decimal = 3.0
    Dim labelHgt As Decimal = 3.0
    Dim fontSz As Integer = 10
    Dim imageLoc As String = "Right"
    Dim imageScl As Decimal = 100.0
    Dim displayFntSz As Integer = 10
    Dim windowWdt As Integer = 640
    Dim windowHgt As Integer = 480
    Dim wmfImgOffsetX As Integer = 0
    Dim showPrefixes As Boolean = True
    Dim alignHorizontally As Boolean = False
    Dim _HidePrintMenu As Boolean = False
    Dim LabelInfo58 As Boolean = False
    Dim PrinterNameLabel As Boolean = False
    Dim PrinterNameFontSize As Integer = 10
    Dim PrinterNameX As Integer = 10
    Dim PrinterNameY As Integer = 10
    Dim DateTimeLabel As Boolean = False
    Dim DateTimeFontSize As Integer = 10
    Dim DateTimeX As Integer = 10
    Dim DateTimeY As Integer = 10
    Dim _EnableLabelMultiplier As Boolean = False
    Dim _LabelMultiplier As Integer = 1
    Dim _EnableDoubleDown As Boolean = False
    Dim _DoubleDownThreshold As Integer = 36
    Dim _DoubleDownOrientation As Integer = 0
    ''' <summary>
    ''' This is the single header object that SaveSettings and RestoreDefaults work on. A caller who
    ''' edits the object returned by LabelHeaders changes what gets saved. Replacing it with Nothing
    ''' makes RestoreDefaults throw, and it makes SaveSettings stop at the header writes, where the
    ''' empty Catch silences the error.
    ''' </summary>
    Dim headers As New labelHeaders

    ''' <summary>
    ''' Each read names a fallback string that GetSetting returns when the key has never been
    ''' stored, as happens on first run.
    ''' </summary>
    Public Sub New()
        labelsPrint = GetSetting("Touch-n-print", "UserSettings", "LabelsToPrint", "0")
        ' The fallback is an empty string, not the system default printer, because only
        ' RestoreDefaults calls DefaultPrinterName.
        printerDef = GetSetting("Touch-n-print", "UserSettings", "printerDefault", "")
        ' The property is passed to TryParse ByRef, so VB copies it in and writes the result back.
        ' TryParse sets the output to zero on failure, so a stored "abc" leaves LabelWidth at 0
        ' rather than 3.0. Parsing uses the current culture, matching the CStr formatting in
        ' SaveSettings.
        Decimal.TryParse(GetSetting("Touch-n-print", "UserSettings", "LabelWidth", "3.0"), LabelWidth)
        Decimal.TryParse(GetSetting("Touch-n-print", "UserSettings", "LabelHeight", "3.0"), LabelHeight)
        Integer.TryParse(GetSetting("Touch-n-print", "UserSettings", "windowWidth", "640"), windowWdt)
        Integer.TryParse(GetSetting("Touch-n-print", "UserSettings", "windowHeight", "480"), windowHgt)
        imageLoc = GetSetting("Touch-n-print", "UserSettings", "ImageLocation", "Right")
        ' This line, unlike its TryParse neighbours, relies on implicit string-to-Integer
        ' conversion. "12" becomes 12, but text that is not numeric raises a conversion exception
        ' out of the constructor.
        fontSz = GetSetting("Touch-n-print", "UserSettings", "FontSize", "10")
        Integer.TryParse(GetSetting("Touch-n-print", "UserSettings", "DisplayFontSize", "10"), DisplayFontSize)
        Decimal.TryParse(GetSetting("Touch-n-print", "UserSettings", "ImageScale", "100"), ImageScale)
        openFilePth = GetSetting("Touch-n-print", "UserSettings", "OpenFilePath", "C:\Program Files\BraviNor.com, Inc\Touch-n-Print")
        ' The key's case differs from the "WMFImageOffsetX" written by SaveSettings. Registry
        ' value names are case-insensitive, so both lines reach the same value.
        Integer.TryParse(GetSetting("Touch-n-print", "UserSettings", "wmfImageOffsetX", "0"), WMFImageOffsetX)
        ' This is an implicit string-to-Boolean conversion. SaveSettings stores "True" or "False",
        ' and numeric text such as the "1" and "0" fallbacks also converts, with any nonzero
        ' number giving True.
        ShowPartPrefixes = GetSetting("Touch-n-print", "UserSettings", "ShowPartPrefixes", "1")
        ' With no stored value, ShowLabelInfo58 and AlignHorizontal start as True because their
        ' fallback is "1", whereas RestoreDefaults sets both to False.
        ShowLabelInfo58 = GetSetting("Touch-n-print", "UserSettings", "ShowLabelInfo58", "1")
        AlignHorizontal = GetSetting("Touch-n-print", "UserSettings", "AlignHorizontal", "1")
        HidePrintMenu = GetSetting("Touch-n-print", "UserSettings", "HidePrintMenu", "0")
        ' The headers fall back to LABEL1 through LABEL8, the same strings RestoreDefaults
        ' assigns.
        headers.LabelHeader1 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader1", "LABEL1")
        headers.LabelHeader2 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader2", "LABEL2")
        headers.LabelHeader3 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader3", "LABEL3")
        headers.LabelHeader4 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader4", "LABEL4")
        headers.LabelHeader5 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader5", "LABEL5")
        headers.LabelHeader6 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader6", "LABEL6")
        headers.LabelHeader7 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader7", "LABEL7")
        headers.LabelHeader8 = GetSetting("Touch-n-print", "UserSettings", "LabelHeader8", "LABEL8")

        ' The printer-name overlay uses the same implicit conversions. Its coordinates fall back
        ' to 1, as in RestoreDefaults, rather than the field initializer 10.
        PrinterNameLabel = GetSetting("Touch-n-print", "UserSettings", "PrinterNameLabel", "0")
        PrinterNameFontSize = GetSetting("Touch-n-print", "UserSettings", "PrinterNameFontSize", "10")
        PrinterNameX = GetSetting("Touch-n-print", "UserSettings", "PrinterNameX", "1")
        PrinterNameY = GetSetting("Touch-n-print", "UserSettings", "PrinterNameY", "1")

        ' The date/time overlay mirrors the printer-name group: a flag, a font size and X/Y
        ' coordinates with fallbacks of 0, 10, 1 and 1.
        DateTimeLabel = GetSetting("Touch-n-print", "UserSettings", "DateTimeLabel", "0")
        DateTimeFontSize = GetSetting("Touch-n-print", "UserSettings", "DateTimeFontSize", "10")
        DateTimeX = GetSetting("Touch-n-print", "UserSettings", "DateTimeX", "1")
        DateTimeY = GetSetting("Touch-n-print", "UserSettings", "DateTimeY", "1")

        ' The fallback "1" turns the multiplier on when nothing is stored, while the field
        ' initializer and RestoreDefaults both give False.
        EnableLabelMultiplier = GetSetting("Touch-n-print", "UserSettings", "EnableLabelMultiplier", "1")
        LabelMultiplier = GetSetting("Touch-n-print", "UserSettings", "LabelMultiplier", "1")

        ' Double-down starts off, with a threshold of 36 and orientation 0, both on first load and
        ' after RestoreDefaults.
        EnableDoubleDown = GetSetting("Touch-n-print", "UserSettings", "EnableDoubleDown", "0")
        DoubleDownThreshold = GetSetting("Touch-n-print", "UserSettings", "DoubleDownThreshold", "36")
        DoubleDownOrientation = GetSetting("Touch-n-print", "UserSettings", "DoubleDownOrientation", "0")
    End Sub

    ''' <summary>
    ''' The empty Catch discards any exception. If one write fails, the keys written before it keep
    ''' their new values, the later keys keep their old ones, and the caller gets no signal.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            SaveSetting("Touch-n-print", "UserSettings", "windowWidth", CStr(windowWdt))
            SaveSetting("Touch-n-print", "UserSettings", "windowHeight", CStr(windowHgt))
            SaveSetting("Touch-n-print", "UserSettings", "LabelsToPrint", labelsPrint)
            SaveSetting("Touch-n-print", "UserSettings", "printerDefault", printerDef)
            ' CStr formats decimals with the current culture, which is the same culture the
            ' constructor's TryParse expects when reading them back.
            SaveSetting("Touch-n-print", "UserSettings", "LabelWidth", CStr(LabelWidth))
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeight", CStr(LabelHeight))
            SaveSetting("Touch-n-print", "UserSettings", "ImageLocation", ImageLocation)
            SaveSetting("Touch-n-print", "UserSettings", "FontSize", CStr(FontSize))
            SaveSetting("Touch-n-print", "UserSettings", "DisplayFontSize", CStr(DisplayFontSize))
            SaveSetting("Touch-n-print", "UserSettings", "ImageScale", CStr(ImageScale))
            SaveSetting("Touch-n-print", "UserSettings", "OpenFilePath", OpenFilePath)
            SaveSetting("Touch-n-print", "UserSettings", "WMFImageOffsetX", CStr(WMFImageOffsetX))
            ' CStr of a Boolean gives "True" or "False", and the constructor's implicit conversion
            ' accepts both.
            SaveSetting("Touch-n-print", "UserSettings", "ShowPartPrefixes", CStr(ShowPartPrefixes))
            SaveSetting("Touch-n-print", "UserSettings", "ShowLabelInfo58", CStr(ShowLabelInfo58))
            SaveSetting("Touch-n-print", "UserSettings", "AlignHorizontal", CStr(AlignHorizontal))
            SaveSetting("Touch-n-print", "UserSettings", "HidePrintMenu", CStr(HidePrintMenu))
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader1", headers.LabelHeader1)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader2", headers.LabelHeader2)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader3", headers.LabelHeader3)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader4", headers.LabelHeader4)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader5", headers.LabelHeader5)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader6", headers.LabelHeader6)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader7", headers.LabelHeader7)
            SaveSetting("Touch-n-print", "UserSettings", "LabelHeader8", headers.LabelHeader8)

            ' From here on, values are passed without CStr and converted implicitly to
            ' SaveSetting's String parameter. This yields the same text CStr would: "True" or
            ' "False" for Booleans and plain digits for integers.
            SaveSetting("Touch-n-print", "UserSettings", "PrinterNameLabel", PrinterNameLabel)
            SaveSetting("Touch-n-print", "UserSettings", "PrinterNameFontSize", PrinterNameFontSize)
            SaveSetting("Touch-n-print", "UserSettings", "PrinterNameX", PrinterNameX)
            SaveSetting("Touch-n-print", "UserSettings", "PrinterNameY", PrinterNameY)

            SaveSetting("Touch-n-print", "UserSettings", "DateTimeFontSize", DateTimeFontSize)
            SaveSetting("Touch-n-print", "UserSettings", "DateTimeX", DateTimeX)
            SaveSetting("Touch-n-print", "UserSettings", "DateTimeY", DateTimeY)
            SaveSetting("Touch-n-print", "UserSettings", "DateTimeLabel", DateTimeLabel)

            SaveSetting("Touch-n-print", "UserSettings", "EnableLabelMultiplier", EnableLabelMultiplier)
            SaveSetting("Touch-n-print", "UserSettings", "LabelMultiplier", LabelMultiplier)

            SaveSetting("Touch-n-print", "UserSettings", "EnableDoubleDown", EnableDoubleDown)
            SaveSetting("Touch-n-print", "UserSettings", "DoubleDownThreshold", DoubleDownThreshold)
            SaveSetting("Touch-n-print", "UserSettings", "DoubleDownOrientation", DoubleDownOrientation)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The function is Shared, so it needs no instance. A freshly created PrinterSettings starts
    ''' out pointing at the system default printer, so its PrinterName is that printer's name. An
    ''' empty name and an exception both show the same message box, and the function then returns an
    ''' empty string, so callers must handle "".
    ''' </summary>
    Public Shared Function DefaultPrinterName() As String
        Dim defname As String
        Dim objPS As New System.Drawing.Printing.PrinterSettings
        Try
            defname = objPS.PrinterName

            If defname = "" Then
                MessageBox.Show("Default Windows System Printer not found." & Environment.NewLine & "Please select a printer from the list or install the device driver for the printer you wish to print with.")
            End If
        Catch ex As Exception
            defname = ""
            MessageBox.Show("Default Windows System Printer not found." & Environment.NewLine & "Please select a printer from the list or install the device driver for the printer you wish to print with.")
        Finally
            ' This only clears the local reference. The name is already copied into defname, so
            ' the Return below does not depend on objPS.
            objPS = Nothing
        End Try

        Return defname
    End Function

    ''' <summary>
    ''' The reset is in memory only, so call SaveSettings afterwards to make it persist. The results
    ''' are not all the same as a fresh load: the printer comes from DefaultPrinterName, which may
    ''' show a dialog, and ShowLabelInfo58 and EnableLabelMultiplier become False where a first-run
    ''' load gives True.
    ''' </summary>
    Public Sub RestoreDefaults()
        openFilePth = "C:\Program Files\BraviNor.com, Inc\Touch-n-Print"
        labelsPrint = "0"
        printerDef = DefaultPrinterName()
        labelWid = 3.0
        labelHgt = 3.0
        fontSz = 10
        imageLoc = "Right"
        imageScl = 100.0
        displayFntSz = 10
        windowWdt = 640
        windowHgt = 480
        wmfImgOffsetX = 0
        showPrefixes = True
        alignHorizontally = False
        LabelInfo58 = False
        ' Assigning through the properties has the same effect as assigning the fields, because
        ' the setters only store the value.
        HidePrintMenu = False

        ' These lines go through the getter, so they rewrite the existing headers object in place,
        ' and any reference a caller already holds sees the reset strings.
        LabelHeaders.LabelHeader1 = "LABEL1"
        LabelHeaders.LabelHeader2 = "LABEL2"
        LabelHeaders.LabelHeader3 = "LABEL3"
        LabelHeaders.LabelHeader4 = "LABEL4"
        LabelHeaders.LabelHeader5 = "LABEL5"
        LabelHeaders.LabelHeader6 = "LABEL6"
        LabelHeaders.LabelHeader7 = "LABEL7"
        LabelHeaders.LabelHeader8 = "LABEL8"
        ' ShowDateTime* and ShowPrinterName* are property names wrapping the DateTime* and
        ' PrinterName* fields that the constructor loads directly.
        ShowDateTimeLabel = False
        ShowDateTimeFontSize = 10
        ShowDateTimeX = 1
        ShowDateTimeY = 1

        ShowPrinterNameLabel = False
        ShowPrinterNameFontSize = 10
        ShowPrinterNameX = 1
        ShowPrinterNameY = 1

        EnableLabelMultiplier = False
        LabelMultiplier = 1
        EnableDoubleDown = False
        DoubleDownThreshold = 36
        DoubleDownOrientation = 0
    End Sub

    ''' <summary>
    ''' The value is kept as a string; the constructor and SaveSettings move it through unchanged,
    ''' with a fallback of "0".
    ''' </summary>
    Public Property LabelsToPrint() As String
        Get
            Return labelsPrint
        End Get
        Set(ByVal Value As String)
            labelsPrint = Value
        End Set
    End Property

    ''' <summary>
    ''' The printer name may be empty, either when nothing is stored or when DefaultPrinterName
    ''' found no system default.
    ''' </summary>
    Public Property Printer() As String
        Get
            Return printerDef
        End Get
        Set(ByVal Value As String)
            printerDef = Value
        End Set
    End Property

    ''' <summary>
    ''' The constructor loads this property through TryParse, so a bad stored value arrives here as
    ''' 0.
    ''' </summary>
    Public Property LabelWidth() As Decimal
        Get
            Return labelWid
        End Get
        Set(ByVal Value As Decimal)
            labelWid = Value
        End Set
    End Property

    Public Property LabelHeight() As Decimal
        Get
            Return labelHgt
        End Get
        Set(ByVal Value As Decimal)
            labelHgt = Value
        End Set
    End Property

    Public Property FontSize() As Integer
        Get
            Return fontSz
        End Get
        Set(ByVal Value As Integer)
            fontSz = Value
        End Set
    End Property

    Public Property ImageLocation() As String
        Get
            Return imageLoc
        End Get
        Set(ByVal Value As String)
            imageLoc = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as a Decimal with a load fallback of 100, and no range is enforced.
    ''' </summary>
    Public Property ImageScale() As Decimal
        Get
            Return imageScl
        End Get
        Set(ByVal Value As Decimal)
            imageScl = Value
        End Set
    End Property

    Public Property DisplayFontSize() As Integer
        Get
            Return displayFntSz
        End Get
        Set(ByVal Value As Integer)
            displayFntSz = Value
        End Set
    End Property

    Public Property WindowWidth() As Integer
        Get
            Return windowWdt
        End Get
        Set(ByVal Value As Integer)
            windowWdt = Value
        End Set
    End Property

    Public Property WindowHeight() As Integer
        Get
            Return windowHgt
        End Get
        Set(ByVal Value As Integer)
            windowHgt = Value
        End Set
    End Property

    Public Property OpenFilePath() As String
        Get
            Return openFilePth
        End Get
        Set(ByVal Value As String)
            openFilePth = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing value is read under key "wmfImageOffsetX" and saved under "WMFImageOffsetX",
    ''' which the registry treats as one key.
    ''' </summary>
    Public Property WMFImageOffsetX() As Integer
        Get
            Return wmfImgOffsetX
        End Get
        Set(ByVal Value As Integer)
            wmfImgOffsetX = Value
        End Set
    End Property

    Public Property ShowPartPrefixes() As Boolean
        Get
            Return showPrefixes
        End Get
        Set(ByVal Value As Boolean)
            showPrefixes = Value
        End Set
    End Property

    Public Property ShowLabelInfo58() As Boolean
        Get
            Return LabelInfo58
        End Get
        Set(ByVal Value As Boolean)
            LabelInfo58 = Value
        End Set
    End Property

    Public Property AlignHorizontal() As Boolean
        Get
            Return alignHorizontally
        End Get
        Set(ByVal Value As Boolean)
            alignHorizontally = Value
        End Set
    End Property

    Public Property HidePrintMenu As Boolean
        Get
            Return _HidePrintMenu
        End Get
        Set(value As Boolean)
            _HidePrintMenu = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the live headers object rather than a copy, so callers can edit it; the
    ''' setter swaps in a new object that later saves will write.
    ''' </summary>
    Public Property LabelHeaders() As labelHeaders
        Get
            Return headers
        End Get
        Set(ByVal Value As labelHeaders)
            headers = Value
        End Set
    End Property

    ''' <summary>
    ''' This wraps the DateTimeLabel field, which is saved under the key "DateTimeLabel", so the
    ''' property name and the stored key differ.
    ''' </summary>
    Public Property ShowDateTimeLabel() As Boolean
        Get
            Return DateTimeLabel
        End Get
        Set(ByVal Value As Boolean)
            DateTimeLabel = Value
        End Set
    End Property

    Public Property ShowDateTimeFontSize() As Integer
        Get
            Return DateTimeFontSize
        End Get
        Set(ByVal Value As Integer)
            DateTimeFontSize = Value
        End Set
    End Property

    Public Property ShowDateTimeX() As Integer
        Get
            Return DateTimeX
        End Get
        Set(ByVal Value As Integer)
            DateTimeX = Value
        End Set
    End Property

    Public Property ShowDateTimeY() As Integer
        Get
            Return DateTimeY
        End Get
        Set(ByVal Value As Integer)
            DateTimeY = Value
        End Set
    End Property

    ''' <summary>
    ''' This wraps PrinterNameLabel, saved under the key "PrinterNameLabel".
    ''' </summary>
    Public Property ShowPrinterNameLabel() As Boolean
        Get
            Return PrinterNameLabel
        End Get
        Set(ByVal Value As Boolean)
            PrinterNameLabel = Value
        End Set
    End Property

    Public Property ShowPrinterNameFontSize() As Integer
        Get
            Return PrinterNameFontSize
        End Get
        Set(ByVal Value As Integer)
            PrinterNameFontSize = Value
        End Set
    End Property

    Public Property ShowPrinterNameX() As Integer
        Get
            Return PrinterNameX
        End Get
        Set(ByVal Value As Integer)
            PrinterNameX = Value
        End Set
    End Property

    Public Property ShowPrinterNameY() As Integer
        Get
            Return PrinterNameY
        End Get
        Set(ByVal Value As Integer)
            PrinterNameY = Value
        End Set
    End Property

    Public Property EnableLabelMultiplier As Boolean
        Get
            Return _EnableLabelMultiplier
        End Get
        Set(value As Boolean)
            _EnableLabelMultiplier = value
        End Set
    End Property

    ''' <summary>
    ''' No range check is applied, so zero or negative values are stored and saved unchanged.
    ''' </summary>
    Public Property LabelMultiplier As Integer
        Get
            Return _LabelMultiplier
        End Get
        Set(value As Integer)
            _LabelMultiplier = value
        End Set
    End Property

    Public Property EnableDoubleDown() As Boolean
        Get
            Return _EnableDoubleDown
        End Get
        Set(value As Boolean)
            _EnableDoubleDown = value
        End Set
    End Property

    ''' <summary>
    ''' The threshold has a fallback of 36 on load and in RestoreDefaults and is otherwise
    ''' unvalidated.
    ''' </summary>
    Public Property DoubleDownThreshold() As Integer
        Get
            Return _DoubleDownThreshold
        End Get
        Set(value As Integer)
            _DoubleDownThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' The orientation is kept as a plain integer with a fallback of 0; nothing here restricts
    ''' which values are allowed.
    ''' </summary>
    Public Property DoubleDownOrientation() As Integer
        Get
            Return _DoubleDownOrientation
        End Get
        Set(value As Integer)
            _DoubleDownOrientation = value
        End Set
    End Property
End Class
