' Reads frames of four pressure channels from a serial device, from a replayed stream file (.kss)
' or from a saved frame file (.ksf), converts the raw bytes to pressure with a per-channel
' magnitude and offset, and draws them. Serial data arrives through MSComm1_OnComm and replayed
' lines through Time_Stream_Tick. Both put a 1005-character frame in Inputstr and set Received,
' which ContinuousRS232ReceiveAndDisplay polls and decodes into DataByte; ByteToDruck then fills
' DataDruck and DrawGraph renders it. DrawGraph estimates the signal period from rising crossings
' of the overall midline, derives a speed, and keeps min/avg/max and speed histories in ring
' buffers. A three-step calibration driven by Kal_Start, Kal_Weiter and Kal_Abbruch computes HWMag
' and HWOff from zero-pressure and known-vacuum averages and stores them in Kalibrierung.ksk,
' which HWKalibrierungLaden reads at load.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Ports

Friend Class Mainform
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raises OnComm once its receive threshold is reached; port, speed and threshold are set in
    ''' Connect_Click just before the port is opened.
    ''' </summary>
    Private WithEvents MSComm1 As New MSCommLib.MSComm

    'Kalibrierung
    Public Const KALFILE As String = "Kalibrierung.ksk"

    ''' <summary>
    ''' Seconds per sample slot; DrawGraph multiplies a period measured in samples by this to get a
    ''' period in seconds.
    ''' </summary>
    Public Const SAMPLERATE As Double = 0.001583

    ''' <summary>
    ''' Inputstr and Received form the handoff between the producers (MSComm1_OnComm,
    ''' Time_Stream_Tick) and the polling loop in ContinuousRS232ReceiveAndDisplay, which clears
    ''' Received before decoding the frame.
    ''' </summary>
    Public Inputstr As String
    Public Received As Boolean
    ''' <summary>
    ''' Raw samples indexed (channel, sample); the shown code reads and writes only channels 0 to 3
    ''' and samples 0 to 199.
    ''' </summary>
    Public DataByte(4, 200) As Byte
    ''' <summary>
    ''' Pressure per channel and sample, recomputed from DataByte by ByteToDruck whenever a new
    ''' frame arrives or a file is loaded.
    ''' </summary>
    Public DataDruck(4, 200) As Double
    ''' <summary>
    ''' Device calibration loaded from KALFILE; it becomes the active scaling only when a COM port
    ''' is opened.
    ''' </summary>
    Public HWOff(4) As Double
    Public HWMag(4) As Double
    ''' <summary>
    ''' Scaling actually applied by ByteToDruck: copied from HWMag/HWOff on a COM connect, or read
    ''' from the header of a .kss or .ksf file, so replayed data keeps the scaling it was recorded
    ''' with.
    ''' </summary>
    Public AktOff(4) As Double
    Public AktMag(4) As Double
    ''' <summary>
    ''' Mean raw byte per channel at zero pressure, captured in calibration step 1 and used as the
    ''' zero point in step 2.
    ''' </summary>
    Public KalibRoh0(4) As Double

    Public connected As Boolean
    ''' <summary>
    ''' Lines of the replayed .kss file; fspointer is the index of the line Time_Stream_Tick plays
    ''' next.
    ''' </summary>
    Public fstream As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Frames recorded while ChProtokol is checked, each stored as 1005 '|'-separated character
    ''' codes; ProtStreamFileSchreiben writes them out.
    ''' </summary>
    Public pstream As List(Of String) = New List(Of String)
    Public fspointer As Integer

    ''' <summary>
    ''' Curve colour per channel, set in Mainform_Load and dimmed by CalculateColor for older
    ''' history entries.
    ''' </summary>
    Public col(4) As Color
    ''' <summary>
    ''' Ring buffers of per-frame statistics indexed (channel, slot), using slots 1 to HDep.Value;
    ''' slot 0 is not used and histzeiger marks the newest slot.
    ''' </summary>
    Public MaxHist(4, 10) As Double
    Public AvgHist(4, 10) As Double
    Public MinHist(4, 10) As Double
    Public DrehHist(10) As Integer
    ''' <summary>
    ''' Starts at 1 because DrawGraph advances it before writing and wraps it back to 1, so slot 0
    ''' is never written.
    ''' </summary>
    Public histzeiger As Byte = 1

    ''' <summary>
    ''' True from Kal_Start until the last step or Abbruch; Connect_Click checks it to decide which
    ''' buttons to re-enable when streaming stops.
    ''' </summary>
    Public KalibActive As Boolean
    ''' <summary>
    ''' Index of the step the next Kal_Weiter click performs; each click runs that case and then
    ''' increments it.
    ''' </summary>
    Public KalibStep As Integer

#Region "Init"

    'Build a list of all available COM-Ports and Streamfiles
    Private Sub FillCOMPortList()
        ' Port names are added first and stream files after them; Connect_Click tells the two
        ' kinds apart only by whether the text starts with "COM".
        Dim MyPorts As String()
        MyPorts = SerialPort.GetPortNames()
        Dim MyPort As String
        For Each MyPort In MyPorts
            ComboCOMPorts.Items.Add(MyPort)
        Next
        ' Filename - Ports
        Dim dirinfo As DirectoryInfo = New DirectoryInfo(Application.StartupPath)
        Dim datei As FileInfo
        ' Only .kss stream files go into this list; saved .ksf frames are listed in ComboFiles by
        ' FillFileList.
        Dim dateien As FileInfo() = dirinfo.GetFiles("*.kss")
        For Each datei In dateien
            ComboCOMPorts.Items.Add(datei.Name)
        Next
        ' Preselects the first port, or the first stream file when no port exists.
        If ComboCOMPorts.Items.Count > 0 Then
            ComboCOMPorts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the saved .ksf frames from the program folder; choosing one loads and draws it through
    ''' ComboFiles_SelectedIndexChanged.
    ''' </summary>
    Private Sub FillFileList()
        Dim myDir As DirectoryInfo = New DirectoryInfo(Application.StartupPath)
        Dim myFiles As FileInfo() = myDir.GetFiles("*.ksf")
        Dim myFile As FileInfo

        For Each myFile In myFiles
            ComboFiles.Items.Add(myFile.Name)
        Next
    End Sub

    'Read the frame file selected in ComboFiles and display it
    Private Sub ComboFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFiles.SelectedIndexChanged

        ' Load File to Datatable

        Dim value As String ' A value in the text file 
        Dim MyFileName As String = Application.StartupPath + "\" + ComboFiles.SelectedItem ' Where to read from? 
        Dim I As Integer
        Dim B As Byte
        Dim Values(4) As String

        ' File number 1 is also used by the calibration and save routines, each of which opens and
        ' closes it within a single call.
        FileOpen(1, MyFileName, OpenMode.Input) ' Open a text file for reading 

        value = LineInput(1)

        ' A .ksf file holds a version header, one magnitude line, one offset line and then 200
        ' lines of four '|'-separated raw bytes, the layout Button_Save_Click writes.
        If Mid(value, 1, 7) = "1.0:KSF" Then

            value = LineInput(1)
            ' Val accepts only a period as the decimal separator, while Double.ToString in the
            ' writer follows the current culture and may produce a comma, so commas are converted
            ' first.
            value = value.Replace(",", ".")
            Values = value.Split("|")
            For I = 0 To 3
                ' The loaded scaling replaces the active one, so the frame is shown with the
                ' scaling it was saved with rather than the device calibration.
                AktMag(I) = Val(Values(I))
            Next

            value = LineInput(1)
            value = value.Replace(",", ".")
            Values = value.Split("|")
            For I = 0 To 3
                AktOff(I) = Val(Values(I))
            Next

            For I = 0 To 199
                value = LineInput(1)
                Values = value.Split("|")
                For B = 0 To 3
                    DataByte(B, I) = Val(Values(B))
                Next
            Next

        Else
            MsgBox("Unbekanntes Fileformat")
        End If

        FileClose(1) ' Close the file 
        ' Conversion and redraw run in both branches; after an unknown header the previous
        ' DataByte is redrawn with unchanged scaling.
        ByteToDruck()
        DrawGraph()


    End Sub

    'Called if this Form is shown
    Private Sub Mainform_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


        Dim PenBlack As Drawing.Pen = New Drawing.Pen(Drawing.Color.Black)
        Dim EichFormImage As Bitmap
        Dim EichForm As Graphics
        Dim I As Byte
        Dim POS As Integer

        ' Calibration is loaded first so HWMag/HWOff hold values before any COM connect copies
        ' them into the active scaling.
        HWKalibrierungLaden()
        FillCOMPortList()
        FillFileList()

        connected = False

        col(0) = Color.Red
        col(1) = Color.Black
        col(2) = Color.Green
        col(3) = Color.Blue

        ' Zeichne Eichform

        EichFormImage = New Bitmap(Me.Width, Me.Height)
        ' A bitmap the size of the form becomes its background, and seven tick marks are drawn
        ' just above AnzUmin, splitting its width into six equal parts.
        EichForm = Graphics.FromImage(EichFormImage)

        For I = 0 To 6
            ' Example: I = 3 puts the tick halfway across AnzUmin; with Anz3xFromValue's 900 to
            ' 1500 scale the ticks fall at 900, 1000, up to 1500.
            POS = CInt(AnzUmin.Left + I / 6 * (AnzUmin.Right - AnzUmin.Left))
            EichForm.DrawLine(PenBlack, POS, AnzUmin.Top, POS, AnzUmin.Top - 5)
        Next
        Me.BackgroundImage = EichFormImage

        Me.Show() ' Show Form
    End Sub

    ''' <summary>
    ''' Reads KALFILE, a relative name resolved against the current directory, into HWMag and HWOff,
    ''' using the header, magnitude and offset lines that Kal_Weiter_Click step 2 writes.
    ''' </summary>
    Private Sub HWKalibrierungLaden()
        Dim value As String ' A value in the text file 
        Dim MyFileName As String = KALFILE ' Where to read from? 
        Dim I As Integer
        Dim Values(4) As String

        ' Load Kalibdata

        FileOpen(1, MyFileName, OpenMode.Input) ' Open a text file for reading 

        value = LineInput(1)

        ' Any other header leaves HWMag/HWOff unchanged and only shows a message.
        If Mid(value, 1, 7) = "1.0:KSK" Then

            value = LineInput(1)
            value = value.Replace(",", ".")
            Values = value.Split("|")
            For I = 0 To 3
                HWMag(I) = Val(Values(I))
            Next

            value = LineInput(1)
            value = value.Replace(",", ".")
            Values = value.Split("|")
            For I = 0 To 3
                HWOff(I) = Val(Values(I))
            Next
        Else
            MsgBox("Unbekanntes Fileformat")
        End If

        FileClose(1) ' Close the file 

    End Sub

#End Region

#Region "Stream-Logic"

    'Read data from Serial-Port, write it to Inputsrt and set Received Flag
    Private Sub MSComm1_OnComm() Handles MSComm1.OnComm
        ' Only receive events are handled; because RThreshold and InputLen are both 1005, one
        ' Input call returns at most one frame's worth of characters.
        Select Case MSComm1.CommEvent
            ' Events 
            Case MSCommLib.CommEventConstants.comEvReceive
                Inputstr = MSComm1.Input
                Received = True
        End Select
    End Sub

    Private Sub Time_Stream_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Time_Stream.Tick

        Dim output As String
        Dim datbuffer(1005) As String
        Dim i As Integer


        ' Lines are replayed in a loop, one per tick, wrapping back to the first. The timer only
        ' runs when fstream holds at least one line.
        output = fstream(fspointer)
        fspointer = fspointer + 1
        If fspointer = fstream.Count Then
            fspointer = 0
        End If

        ' Each stored line holds 1005 character codes separated by '|', the pstream format;
        ' rebuilding characters with Chr makes a replayed frame look like serial input, e.g.
        ' "1|200|..." becomes Chr(1) followed by Chr(200).
        datbuffer = output.Split("|")
        Inputstr = ""
        For i = 0 To 1004
            Inputstr = Inputstr + Chr(datbuffer(i))
        Next i

        ' The polling loop picks the frame up on its next DoEvents pass.
        Received = True

    End Sub
#End Region

#Region "Calculations"

    Private Function Tiefpunkt(ByVal Ch As Byte, ByVal start As Byte) As Byte
        Dim count As Byte = 0
        Dim I As Byte = 1
        Dim shift As Byte
        Do While count < 3
            count = 0
            Do While (I <= 199) And (DataByte(Ch, I) <= DataByte(Ch, I - 1))
                If DataByte(Ch, I) < DataByte(Ch, I - 1) Then
                    count = count + 1
                End If
                I = I + 1
            Loop
        Loop

    End Function

    Private Function Tiefpunkt2(ByVal Ch As Byte, ByVal start As Byte) As Byte
        Dim mintiefpunkt As Byte = 0
        Dim I As Byte
        For I = start + 3 To 196
            If (DataByte(Ch, I) < DataByte(Ch, I - 2)) And (DataByte(Ch, I) <= DataByte(Ch, I - 1)) And (DataByte(Ch, I) <= DataByte(Ch, I + 1)) And (DataByte(Ch, I) < DataByte(Ch, I + 2)) Then
                mintiefpunkt = I
                I = 197
            End If
        Next
        Tiefpunkt2 = mintiefpunkt
    End Function

    ''' <summary>
    ''' kan = 4 scans all four channels, any other value scans only that channel; because the search
    ''' starts at 100, the result never exceeds 100.
    ''' </summary>
    Private Function GetMin(ByVal Dat(,) As Double, ByVal kan As Byte) As Double
        Dim I As Byte
        Dim B As Byte
        Dim minval As Double = 100

        If kan = 4 Then
            For B = 0 To 3
                For I = 0 To 199
                    If Dat(B, I) < minval Then
                        minval = Dat(B, I)
                    End If
                Next I
            Next B
        Else
            For I = 0 To 199
                If Dat(kan, I) < minval Then
                    minval = Dat(kan, I)
                End If
            Next I
        End If

        Return minval

    End Function

    ''' <summary>
    ''' Same channel selection as GetMin; the search starts at -100, so the result never falls below
    ''' -100.
    ''' </summary>
    Private Function GetMax(ByVal Dat(,) As Double, ByVal kan As Byte) As Double
        Dim I As Byte
        Dim B As Byte
        Dim maxval As Double = -100
        If kan = 4 Then
            For B = 0 To 3
                For I = 0 To 199
                    If Dat(B, I) > maxval Then
                        maxval = Dat(B, I)
                    End If
                Next I
            Next B
        Else
            For I = 0 To 199
                If Dat(kan, I) > maxval Then
                    maxval = Dat(kan, I)
                End If
            Next I
        End If

        Return maxval

    End Function

    ''' <summary>
    ''' Averages channel kan over a whole number of periods so that a partial last period does not
    ''' bias the mean. Example: periode 45 gives NumPer = Fix(200/45) = 4 and NumVal = 180, so
    ''' samples 0 to 179 are averaged.
    ''' </summary>
    Private Function GetAvg(ByVal Dat(,) As Double, ByVal kan As Byte, ByVal periode As Double) As Double
        Dim NumPer As Byte
        Dim NumVal As Byte
        Dim avg As Double = 0
        Dim I As Byte

        NumPer = Fix(200 / periode)
        NumVal = NumPer * periode
        ' Capped at 199 so the loop stops at index 198; GetPeriode's fallback of 200 gives 1 × 200
        ' and is capped here.
        If NumVal > 199 Then
            NumVal = 199
        End If

        For I = 0 To NumVal - 1
            avg = avg + Dat(kan, I)
        Next

        avg = avg / NumVal

        Return avg

    End Function

    ''' <summary>
    ''' Applies pressure = AktMag × raw + AktOff to every channel and sample; e.g. AktMag 0.0075 and
    ''' AktOff -1.35 turn raw 60 into -0.9.
    ''' </summary>
    Private Sub ByteToDruck()
        Dim I As Byte
        Dim B As Byte
        For I = 0 To 3
            For B = 0 To 199

                ' SW-Offset-Kompensation:

                ' Gerät hat in der Auslieferung einen Druckoffset, der je Kanal unterschiedlich ist. Dieser wird hier kompensiert

                ' mit Softwareunterstüzung:  Anhand des Kalibdrucks in der Datei Kalibrierung.ksk wird eine SW-Rücknahme des Druckoffsets durchgeführt               

                DataDruck(I, B) = AktMag(I) * DataByte(I, B) + AktOff(I)
            Next
        Next

    End Sub

    Private Function FindFlanke(ByVal Ch As Byte, ByVal flankwert As Double, ByVal start As Byte) As Byte
        Dim flankstelle As Byte = 0
        Dim I As Byte = start
        Do While I < 199
            If DataDruck(Ch, I) <= flankwert And DataDruck(Ch, I + 1) > flankwert Then ' Steigende Flanke angeschnitten. Es darf nur eine Flanke sein
                flankstelle = I
                I = 199
            End If
            I = I + 1
        Loop
        Return flankstelle
    End Function

#End Region

    ''' <summary>
    ''' Collects the distances between consecutive upward crossings of flankwert on all four
    ''' channels, averages them, then averages again only those within 10% of that first mean.
    ''' Returns the result in samples, or 200 when no distance qualifies.
    ''' </summary>
    Private Function GetPeriode(ByVal flankwert As Double) As Double
        Dim I As Byte
        Dim zähler As Byte
        Dim zähler2 As Byte
        Dim periode As Double
        Dim countperiode As Integer
        Dim lastposflank As Byte
        Dim aktposflank As Byte
        Dim diffflan(1) As Integer
        diffflan(1) = 0
        zähler = 0


        ' Steigende Flanken suchen

        For I = 0 To 3
            ' Any non-zero start value makes the Do loop run at least once; it stops when
            ' FindFlanke returns 0, i.e. no further crossing.
            aktposflank = 1  'Absicherung gegen Endlosschleife
            lastposflank = FindFlanke(I, flankwert, 1)
            Do While aktposflank > 0
                aktposflank = FindFlanke(I, flankwert, lastposflank + 1)
                If aktposflank > 0 Then
                    zähler = zähler + 1
                    ' diffflan grows by one slot per distance; index 0 is never filled or read.
                    ReDim Preserve diffflan(zähler)
                    diffflan(zähler) = aktposflank - lastposflank
                End If
                lastposflank = aktposflank
            Loop
        Next

        ' Pruefen ob gleiche Periodenlängen gefunden wurden und diese zu einer Gesamtperiode zählen. Annahme das max. 0,9 Unterschied verschiedene Perioden sind

        periode = 0
        For I = 1 To zähler
            periode = periode + diffflan(I)
        Next

        ' With no crossing pairs, zähler is 0 and 0/0 makes periode NaN; every comparison below
        ' then fails and the fallback 200 is returned.
        periode = periode / zähler

        countperiode = 0
        zähler2 = 0
        For I = 1 To zähler
            ' Example: distances 50, 50, 50, 50, 70 average 54; each 50 differs by 0.074 and
            ' passes, 70 differs by 0.296 and is dropped, so the result is 50.
            If Math.Abs((diffflan(I) / periode) - 1) < 0.1 Then
                countperiode = countperiode + diffflan(I)
                zähler2 = zähler2 + 1
            End If
        Next

        ' Resultierende Periode wiedergeben (in Bytes)

        If zähler2 > 0 Then
            GetPeriode = countperiode / zähler2
        Else
            GetPeriode = 200
        End If

    End Function

#Region "Bed.Elemente. Klicks"
    'Weiter-Button just changes to the next calibration-step
    Private Sub Kal_Weiter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kal_Weiter.Click

        ' Step 0 prepares potentiometer trimming, step 1 records the zero-pressure average and
        ' step 2 computes and stores the calibration.
        Select Case KalibStep
            Case 0 ' Diskreten Wert erzeugen: Hardware-Offset

                ' Copies channel 2's scaling to the other channels; the next COM connect applies
                ' it, so all four curves are converted like channel 2 (green), the reference the
                ' instructions name.
                HWOff(0) = HWOff(2)
                HWOff(1) = HWOff(2)
                HWOff(3) = HWOff(2)

                HWMag(0) = HWMag(2)
                HWMag(1) = HWMag(2)
                HWMag(3) = HWMag(2)

                Kalibrierung.Text1.Text = "Kalibrierungsablauf - HW- und SW-Offset-Kalibrierung" + Chr(13) + Chr(10) + "Ohne Druck auf den einzelnen Kanälen:" + Chr(13) + Chr(10) + "Stream starten und jeden Kanal an den Hardware-Potis so nahe wie möglich an Kanal 3 (grün) justieren" + Chr(13) + Chr(10) + "Wenn alle Kanäle einen stabilen Wert zeigen, Stream stoppen" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Im Anschluss per 'Weiter'-Taste zum nächsten Schritt oder per 'Abbruch'-Taste die Kalibrierung abbrechen"

            Case 1 ' Sensor-Offset bei p = 0

                ' Mean raw byte per channel over the last received 200-sample frame, taken with no
                ' pressure applied; e.g. a flat frame of 180 gives KalibRoh0 = 180.
                Dim sum, avg As Double
                Dim B, Kan As Byte
                For Kan = 0 To 3
                    sum = 0
                    For B = 0 To 199
                        sum = sum + DataByte(Kan, B)
                    Next B
                    avg = sum / 200
                    KalibRoh0(Kan) = avg
                Next Kan

                Kalibrierung.T_Kalibwert.Visible = True

                Kalibrierung.Text1.Text = "Kalibrierungsablauf - SW-Magnitude einstellen und Kalibrierung sichern" + Chr(13) + Chr(10) + "Gleichdruckadapter mit Unterdruckpumpe und -Messgerät an das Gerät anschließen und Stream starten" + Chr(13) + Chr(10) + "Gleichen Unterdruck auf allen Kanälen erzeugen." + Chr(13) + Chr(10) + "Wenn alle Kanäle einen stabilen Wert zeigen, Stream stoppen und gemessenen Unterdruck in Textfeld unten eintragen (in Bar)" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Im Anschluss per 'Weiter'-Taste die Kalibrierung sichern und beenden oder per 'Abbruch'-Taste die Kalibrierung abbrechen." + Chr(13) + Chr(10) + "Danach ist die Kalibrierung abgeschlossen."

            Case 2 ' Sensor-Magnitude bei p = -0,9 bar

                Dim SensorDruck As Double
                Dim sum, avg As Double
                Dim B, Kan As Byte

                ' Val reads only a period as the decimal separator, so a comma as in "-0,9" is
                ' turned into one first.
                SensorDruck = Val(Kalibrierung.T_Kalibwert.Text.Replace(",", "."))
                For Kan = 0 To 3
                    sum = 0
                    For B = 0 To 199
                        sum = sum + DataByte(Kan, B)
                    Next B
                    avg = sum / 200
                    ' Two-point fit through (KalibRoh0, 0 bar) and (avg, SensorDruck). Example:
                    ' KalibRoh0 180, avg 60 and SensorDruck -0.9 give HWMag = -0.9 / -120 = 0.0075
                    ' and HWOff = -1.35, mapping raw 180 to 0 and raw 60 to -0.9.
                    HWMag(Kan) = (SensorDruck - (0)) / (avg - KalibRoh0(Kan))
                    HWOff(Kan) = -HWMag(Kan) * KalibRoh0(Kan)
                Next Kan

                ' Kalibdata in Datei schreiben

                Dim MyFileName As String = KALFILE ' Where to write to? 

                ' Overwrites KALFILE with the header, magnitude and offset lines that
                ' HWKalibrierungLaden reads back.
                FileOpen(1, MyFileName, OpenMode.Output) ' Open a text file for writing 

                PrintLine(1, "1.0:KSK - Synchrontester-HW-Kalibrierung") ' Print text to the test file 

                PrintLine(1, HWMag(0).ToString + "|" + HWMag(1).ToString + "|" + HWMag(2).ToString + "|" + HWMag(3).ToString) ' Print text to the test file 

                PrintLine(1, HWOff(0).ToString + "|" + HWOff(1).ToString + "|" + HWOff(2).ToString + "|" + HWOff(3).ToString) ' Print text to the test file 

                FileClose(1) ' Close the file 

                ' Beenden

                KalibActive = False
                ' Restores the controls that Kal_Start_Click disabled and closes the instruction
                ' form.
                Kal_Weiter.Visible = False
                Kal_Abbruch.Visible = False
                Kal_Weiter.Enabled = False
                Kal_Abbruch.Enabled = False
                Kal_Start.Enabled = True
                Button_Save.Enabled = True
                ComboFiles.Enabled = True
                Kalibrierung.Hide()
        End Select

        ' Runs after every case, so after step 2 KalibStep is 3, matches no case, and stays so
        ' until Kal_Start resets it to 0.
        KalibStep = KalibStep + 1 ' Hop to next step

    End Sub

    'Abbruch-Button ends the calibration and load old values
    Private Sub Kal_Abbruch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kal_Abbruch.Click

        KalibActive = False
        Kal_Weiter.Visible = False
        Kal_Abbruch.Visible = False
        Kal_Weiter.Enabled = False
        Kal_Abbruch.Enabled = False
        Kal_Start.Enabled = True
        Button_Save.Enabled = True
        ComboFiles.Enabled = True
        Kalibrierung.Hide()

        ' Reloading KALFILE discards the channel-2 copies step 0 made in HWMag/HWOff.
        HWKalibrierungLaden()

    End Sub

    'Kal_start click initiates the calibration, enables all control-elemts and disables acquisation
    Private Sub Kal_Start_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Kal_Start.Click

        ' Also disables saving and frame loading so DataByte is not replaced by a file while
        ' calibration averages are taken.
        KalibStep = 0
        KalibActive = True
        Kal_Weiter.Visible = True
        Kal_Abbruch.Visible = True
        Kal_Weiter.Enabled = True
        Kal_Abbruch.Enabled = True
        Kal_Start.Enabled = False
        Button_Save.Enabled = False
        ComboFiles.Enabled = False
        Kalibrierung.T_Kalibwert.Visible = False
        Kalibrierung.Text1.Text = "Kalibrierungsablauf - Benötigt werden:" + Chr(13) + Chr(10) + "- Synchrontester-Gerät" + Chr(13) + Chr(10) + "- UART-Verbindung mit dieser SW" + Chr(13) + Chr(10) + "- kleiner Schraubendreher" + Chr(13) + Chr(10) + "- Gleichdruckadapter " + Chr(13) + Chr(10) + "- Unterdruckpumpe und -Messgerät (z.B Pumpe des Bremsenentlüfters mit Druckuhr oder Wassersäule (1m Wassersaeule = 0,1bar)" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "Per 'Weiter'-Taste zum nächsten Schritt oder per 'Abbruch'-Taste die Kalibrierung abbrechen"
        Kalibrierung.Show()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread as long as connected is True, pumping events with Application.DoEvents
    ''' so OnComm, timer ticks and the Stop click can run; it returns only after Connect_Click's
    ''' Stop branch clears connected.
    ''' </summary>
    Private Sub ContinuousRS232ReceiveAndDisplay()

        Dim haststart As Byte
        Dim ChIterator As Byte
        Dim ByteIterator As Byte
        Dim aktzeichen As String
        Dim buf As Integer
        While connected = True
            While (Received = False) And (connected = True)
                Application.DoEvents()
            End While
            If Received = True Then
                Received = False ' Reset the flag.
                ' Records the raw frame as character codes before decoding, so a replayed
                ' recording goes through the same decoding below.
                If ChProtokol.Checked Then
                    aktzeichen = ""
                    For buf = 1 To 1004 ' (1005-1) / 5 * 4
                        aktzeichen += Asc(Mid(Inputstr, buf, 1)).ToString + "|"
                    Next buf
                    aktzeichen += Asc(Mid(Inputstr, 1005, 1)).ToString
                    pstream.Add(aktzeichen)
                End If


                '— Datenstream synchronisieren

                haststart = 1
                ' The frame is aligned on the first character with code 1, scanning from position
                ' 1.
                While Asc(Mid(Inputstr, haststart, 1)) <> 1
                    haststart = haststart + 1
                End While

                '— Datenstream einlesen, solange 7 oder mehr Bytes am Stück

                If haststart < 7 Then

                    '- Umrechnung von Typ, Kanalnummer und Zeit (5 Byte)
                    '  in Typ und Messwert (1 Byte)

                    Dim DatOff() As Byte = {3, 2, 1, 4}

                    For ByteIterator = 0 To 199
                        For ChIterator = 0 To 3 Step 1
                            DataByte(ChIterator, ByteIterator) = Asc(Mid(Inputstr, haststart + ByteIterator * 5 + DatOff(ChIterator), 1))
                        Next ChIterator
                    Next ByteIterator

                    '— Anzeige Aktualisieren  Frequenz: pro Kanal 1/1.5625Hz = 756Rpm

                    ByteToDruck()
                    DrawGraph()

                End If
            End If
        End While

    End Sub

    'Connect button open a COM-Port or a simulation-stream-file and starts data aquisition
    Private Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Connect.Click

        Dim value As String ' A value in the text file 
        Dim MyFileName As String ' Where to read from? 
        Dim I As Integer
        Dim Values(4) As String

        ' The button text doubles as the connection state: "Start" opens a source, "Stop" closes
        ' it.
        If Button_Connect.Text = "Start" Then
            ' Start Connection
            ComboCOMPorts.Enabled = False
            ComboFiles.Text = ""
            ComboFiles.Enabled = False
            Button_Save.Enabled = False

            If ChProtokol.Checked Then
                pstream.Clear()
            End If

            ' Entries starting with "COM" are ports; anything else is a .kss file name from the
            ' same list.
            If Mid(ComboCOMPorts.Text, 1, 3) = "COM" Then

                With MSComm1
                    ' The text after "COM" is the port number, e.g. "COM12" gives CommPort 12.
                    .CommPort = CShort(Val(Mid(ComboCOMPorts.Text, 4)))     ' set com port to connect to
                    .Settings = "38400,N,8,1"                                               ' Settings
                    .RThreshold = 1005                                                      ' Event occurs when 1005 bytes have arrived in the buffer. 
                    .InputLen = 1005
                    .PortOpen = True                                                        ' Open port

                End With
                AktMag(0) = HWMag(0)                                                        'reload HW-Kalib if connected to device
                AktOff(0) = HWOff(0)
                AktMag(1) = HWMag(1)
                AktOff(1) = HWOff(1)
                AktMag(2) = HWMag(2)
                AktOff(2) = HWOff(2)
                AktMag(3) = HWMag(3)
                AktOff(3) = HWOff(3)

            Else                                                                            ' read frames from textfile
                ReDim Values(4)
                ' Load File to Datatable
                MyFileName = Path.Combine(Application.StartupPath, ComboCOMPorts.Text)
                FileOpen(2, MyFileName, OpenMode.Input) ' Open a text file for reading 

                ' read header
                value = LineInput(2)
                ' The .kss layout matches ProtStreamFileSchreiben: header, magnitude line, offset
                ' line, then one recorded frame per line.
                If Mid(value, 1, 7) = "1.0:KSS" Then

                    value = LineInput(2)
                    value = value.Replace(",", ".")
                    Values = value.Split("|")
                    For I = 0 To 3
                        AktMag(I) = Val(Values(I))
                    Next

                    value = LineInput(2)
                    value = value.Replace(",", ".")
                    Values = value.Split("|")
                    For I = 0 To 3
                        AktOff(I) = Val(Values(I))
                    Next

                    'read Frames
                    fstream.Clear()

                    ' open file for simulation stream
                    Do While Not EOF(2)
                        value = LineInput(2)
                        fstream.Add(value)

                    Loop

                    fspointer = 0

                    ' One replayed frame is played every 500 ms. A file without frames plays nothing.
                    Time_Stream.Interval = 500
                    Time_Stream.Enabled = fstream.Count > 0

                Else
                    MsgBox("Unbekanntes Fileformat")


                End If
                FileClose(2) ' Close the file 
            End If

            Button_Connect.Text = "Stop"
            ' Disable Calibrationfunction
            Kal_Weiter.Enabled = False
            Kal_Abbruch.Enabled = False
            Kal_Start.Enabled = False

            ' start data aquisation
            connected = True
            Received = False

            ' Blocks here in the polling loop until Stop is clicked; that click is handled
            ' re-entrantly through DoEvents inside the loop.
            ContinuousRS232ReceiveAndDisplay()

        Else
            ' Stop Connection

            If ChProtokol.Checked Then
                ' The recording is saved before the port or timer is stopped.
                ProtStreamFileSchreiben()
            End If

            If Mid(ComboCOMPorts.Text, 1, 3) = "COM" Then
                MSComm1.PortOpen = False
            Else
                Time_Stream.Enabled = False
            End If
            ComboCOMPorts.Enabled = True
            Button_Connect.Text = "Start"

            ' Clearing connected ends the polling loop the earlier Start click is still running.
            connected = False

            ' During calibration only the step buttons come back, so saving and loading stay
            ' blocked until calibration ends.
            If KalibActive = False Then
                Button_Save.Enabled = True
                ComboFiles.Enabled = True
                Kal_Start.Enabled = True
            End If

            If KalibActive = True Then
                ' Enable Calibrationfunction
                Kal_Weiter.Enabled = True
                Kal_Abbruch.Enabled = True
            End If
        End If

    End Sub

#End Region 'Bed.Elemente. Klicks 
#Region "Draw Graph"
    'Draw Graph
    Private Sub DrawGraph()

        ' #############################################################
        ' Vars
        ' #############################################################

        Dim mindispval As Double ' min. dargestellt
        Dim maxdispval As Double ' max. dargestellt
        Dim centerval As Double

        Dim UPM1 As Double

        Dim Periode As Double
        Dim PerReg As Integer

        Dim oldxval As Integer
        Dim oldy(4) As Integer

        Dim I As Byte
        Dim B As Byte
        Dim flankstelle(4) As Integer ' Ort der Flanke die als Startpunkt dienen soll

        ' #############################################################
        ' Drehzahlbestimmung f. die Darstellung
        ' #############################################################


        mindispval = GetMin(DataDruck, 4)
        ' The midpoint between the lowest and highest pressure of all channels is the threshold
        ' for both the period estimate and the alignment edges; e.g. min -0.6 and max 0.1 give
        ' centerval -0.25.
        maxdispval = GetMax(DataDruck, 4)
        centerval = mindispval + (maxdispval - mindispval) / 2

        Periode = GetPeriode(centerval)

        ' Example: Periode 40 samples × 0.001583 s = 0.06332 s; 1 / 0.06332 × 60 ≈ 947.6, doubled
        ' ≈ 1895.
        UPM1 = 1 / (Periode * SAMPLERATE) * 60 * 2 ' 1/s -> 1/min -> 1/min pro Sensor 

        UPM.Text = Str(System.Math.Round(UPM1, 0))

        ' When checked, the range stays the data's own min and max; otherwise the bottom is the
        ' lowest AktMag × 255 + AktOff and the top the highest AktOff across the channels.
        If ChNormY.Checked Then
            mindispval = mindispval
            maxdispval = maxdispval
        Else
            mindispval = AktMag(0) * 255 + AktOff(0)
            maxdispval = AktOff(0)
            For I = 1 To 3
                If (AktMag(I) * 255 + AktOff(I)) < mindispval Then
                    mindispval = AktMag(I) * 255 + AktOff(I)
                End If
                If AktOff(I) > maxdispval Then
                    maxdispval = AktOff(I)
                End If
            Next I
        End If

        L_MaxBar.Text = System.Math.Round(maxdispval, 2).ToString("0.00") ' Maximalen druckwert
        L_MinBar.Text = System.Math.Round(mindispval, 2).ToString("0.00")

        ' #############################################################
        ' Startpunkt bei Phasenausrichtung
        ' #############################################################

        If ChNormX.Checked Then

            ' Each channel starts at its own first rising crossing of centerval, so the curves are
            ' drawn phase-aligned; channel 0's start plus one period sets the end index.
            flankstelle(0) = FindFlanke(0, centerval, 1)
            ' CByte rounds Periode; e.g. start 170 plus period 45 gives 215, capped to 199.
            PerReg = flankstelle(0) + CByte(Periode) ' Periodenlänge in Bytes
            If PerReg > 199 Then
                PerReg = 199
            End If

            flankstelle(1) = FindFlanke(1, centerval, 1)
            flankstelle(2) = FindFlanke(2, centerval, 1)
            flankstelle(3) = FindFlanke(3, centerval, 1)

        Else
            ' Without alignment every channel starts at sample 1 and runs to 199.
            flankstelle(0) = 1        ' Ort der Flanke die als Startpunkt dienen soll
            PerReg = 199
            flankstelle(1) = 1
            flankstelle(2) = 1
            flankstelle(3) = 1

        End If

        ' #############################################################
        ' Anzeige des Sensorsignals
        ' #############################################################


        oldxval = 0
        For I = 0 To 3
            ' Starting points are placed at x = 0 before the loop joins each following sample with
            ' a line.
            oldy(I) = Anz1yFromValue(DataDruck(I, flankstelle(I)), mindispval, maxdispval) ' Startpunkt für Zeichnung
        Next

        Dim GraphPen As New Pen(Color.Black) 'Create a new pen.

        'Define objects which you will draw.
        Dim MyImage As System.Drawing.Bitmap
        Dim ImageGraphics As System.Drawing.Graphics
        MyImage = New System.Drawing.Bitmap(Anzeige.Width, Anzeige.Height)
        ImageGraphics = System.Drawing.Graphics.FromImage(MyImage)

        ' Zeichnen

        ImageGraphics.Clear(Drawing.Color.White)
        Dim newxval As Integer
        Dim newy(4) As Integer
        ' Draws PerReg − flankstelle(0) + 1 steps, x advancing by width / (PerReg −
        ' flankstelle(0)) per step; each channel's own sample index is clamped at 199.
        For I = 0 To PerReg - flankstelle(0)
            newxval = CInt(Anzeige.Width / (PerReg - flankstelle(0)) * (I + 1))
            For B = 0 To 3
                Dim offset As Integer
                offset = I + 1 + flankstelle(B)
                If offset > 199 Then
                    offset = 199
                End If
                newy(B) = Anz1yFromValue(DataDruck(B, offset), mindispval, maxdispval)

                GraphPen.Color = col(B)
                ImageGraphics.DrawLine(GraphPen, oldxval, oldy(B), newxval, newy(B))
                oldy(B) = newy(B)
            Next
            oldxval = newxval
        Next

        ImageGraphics.Dispose()
        ' The previous image is disposed before being replaced, releasing its bitmap.
        If Anzeige.Image IsNot Nothing Then Anzeige.Image.Dispose()
        Anzeige.Image = MyImage

        ' #############################################################
        ' Darstellen der Drehzahl
        ' #############################################################


        ' Array einen Wert weitersetzen

        histzeiger = histzeiger + 1
        ' The ring pointer advances before writing and wraps from HDep.Value back to 1; e.g. depth
        ' 3 cycles 1, 2, 3, 1.
        If histzeiger > HDep.Value Then histzeiger = 1

        ' neuesten Wert berechnen und einlesen

        For I = 0 To 3
            MinHist(I, histzeiger) = GetMin(DataDruck, I)
            MaxHist(I, histzeiger) = GetMax(DataDruck, I)

            ' Uses GetAvg with this frame's period so the average spans whole periods.
            AvgHist(I, histzeiger) = GetAvg(DataDruck, I, Periode)

        Next

        ' Bild erstellen und zeichnen

        Dim MyImage2 As System.Drawing.Bitmap
        Dim ImageGraphics2 As System.Drawing.Graphics
        MyImage2 = New System.Drawing.Bitmap(Anzeige2.Width, Anzeige2.Height)
        ImageGraphics2 = System.Drawing.Graphics.FromImage(MyImage2)

        ' Zeichnen

        ImageGraphics2.Clear(Drawing.Color.White)

        Dim reg As Byte

        For I = 0 To 3
            ' Each channel gets a quarter of the width; walking reg backwards from histzeiger
            ' draws the newest entry first at full colour and older ones progressively fainter.
            reg = histzeiger
            oldxval = CInt(Anzeige2.Width / 4 * I)
            newxval = CInt(Anzeige2.Width / 4 * (I + 1))
            For B = 1 To HDep.Value
                GraphPen.Color = CalculateColor(I, B, True)
                newy(0) = Anz2yFromValue(MinHist(I, reg))
                ImageGraphics2.DrawLine(GraphPen, oldxval, newy(0), newxval, newy(0))
                newy(0) = Anz2yFromValue(AvgHist(I, reg))
                ImageGraphics2.DrawLine(GraphPen, oldxval, newy(0), newxval, newy(0))
                newy(0) = Anz2yFromValue(MaxHist(I, reg))
                ImageGraphics2.DrawLine(GraphPen, oldxval, newy(0), newxval, newy(0))

                ' Stepping back past slot 1 wraps to HDep.Value, the oldest slot.
                reg = reg - 1
                If reg < 1 Then
                    reg = HDep.Value
                End If

            Next
        Next

        ImageGraphics2.Dispose()
        If Anzeige2.Image IsNot Nothing Then Anzeige2.Image.Dispose()
        Anzeige2.Image = MyImage2

        ' Bild erstellen und zeichnen

        DrehHist(histzeiger) = System.Math.Round(UPM1, 0)
        Dim MyImage3 As System.Drawing.Bitmap
        Dim ImageGraphics3 As System.Drawing.Graphics
        MyImage3 = New System.Drawing.Bitmap(AnzUmin.Width, AnzUmin.Height)
        ImageGraphics3 = System.Drawing.Graphics.FromImage(MyImage3)
        ImageGraphics3.Clear(Drawing.Color.White)

        ' Speed history is drawn as vertical lines in channel 2's colour, newest first, using the
        ' same backward ring walk.
        reg = histzeiger
        For B = 1 To HDep.Value
            GraphPen.Color = CalculateColor(2, B, True)
            newy(0) = Anz3xFromValue(DrehHist(reg))
            ImageGraphics3.DrawLine(GraphPen, newy(0), 0, newy(0), AnzUmin.Height)

            reg = reg - 1
            If reg < 1 Then
                reg = HDep.Value
            End If

        Next

        ImageGraphics3.Dispose()
        If AnzUmin.Image IsNot Nothing Then AnzUmin.Image.Dispose()
        AnzUmin.Image = MyImage3
        ' The pen was reused for all three images and is disposed once at the end.
        GraphPen.Dispose()

    End Sub

    'Calculate graph-color. only darker for older elements if x2 is choosed
    Private Function CalculateColor(ByVal kan As Byte, ByVal hist As Byte, ByVal verlauf As Boolean) As System.Drawing.Color

        Dim maindatmask As Integer
        Dim maindatval As Integer
        Dim functionvalue As Color

        Dim minfaktor As Byte = 25 ' Minimum Helligkeit in %

        ' Without a gradient or with a depth of 1 the channel colour is used unchanged.
        If verlauf = False Or HDep.Value = 1 Then
            functionvalue = col(kan)
        Else
            ' Alpha falls linearly from 255 for the newest entry (hist 1) to minfaktor for the
            ' oldest; shifting it into the top byte and ORing FFFFFF lets the AND keep RGB and
            ' lower only alpha. Example: depth 4 gives hist 2 → 178, hist 4 → 25.
            maindatmask = 255 - ((255 - minfaktor) / (HDep.Value - 1) * (hist - 1))
            maindatmask <<= 24
            maindatmask = maindatmask Or &HFFFFFF

            maindatval = col(kan).ToArgb And (maindatmask)
            functionvalue = Color.FromArgb(maindatval)
        End If

        Return functionvalue

    End Function

    ' Calculate Pixel-Position in Pixel for dataValue "in anzeige 1"
    Private Function Anz1yFromValue(ByVal Value As Double, ByVal mindispval As Double, ByVal maxdispval As Double) As Integer

        Dim Verzerrung As Double
        Dim centerval As Integer
        Dim hoeh As Integer
        Dim YPos As Integer

        ' Maps mindispval to Height − 5 and maxdispval to 5, larger values higher. Example: height
        ' 210 and range -0.6 to 0.2 give scale 250, so -0.2 lands at 205 − 100 = 105.
        centerval = Anzeige.Height - 5 ' Offsetberechnung 

        hoeh = Anzeige.Height - 10  'Welche Auflösung hat der Sensor in Pixeln
        ' An empty range leaves Verzerrung 0, so every value lands on the bottom line.
        If maxdispval <> mindispval Then Verzerrung = hoeh / (maxdispval - mindispval)
        YPos = centerval + (mindispval - Value) * Verzerrung

        Return YPos

    End Function

    ' Calculate Pixel-Position in Pixel for dataValue in Histogram1
    Private Function Anz2yFromValue(ByVal Value As Double) As Integer

        Dim Verzerrung As Double
        Dim YPos As Integer
        ' Fixed scale: 1.1 units span the height, value -1 at the bottom edge and 0.1 at the top;
        ' e.g. height 110 puts -0.5 at 110 − 50 = 60.
        Verzerrung = Anzeige2.Height / 1.1
        YPos = Anzeige2.Height + (-1 - Value) * Verzerrung

        Return YPos

    End Function

    ' Calculate Pixel-Position in Pixel for dataValue in Histogramx2
    Private Function Anz3xFromValue(ByVal Value As Double) As Integer

        Dim Verzerrung As Double

        ' Maps 900 to the left edge and 1500 to the right; e.g. width 300 and speed 1200 give 300
        ' × 0.5 = 150.
        Verzerrung = AnzUmin.Width / 600
        Anz3xFromValue = (Value - 900) * Verzerrung

    End Function

    ''' <summary>
    ''' Writes the current frame in the .ksf layout that ComboFiles_SelectedIndexChanged reads, with
    ''' the active scaling as its header lines.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Dim I As Byte
        SaveFileDialog1.Filter = "Frames (*.ksf)|*.ksf"
        SaveFileDialog1.InitialDirectory = Application.StartupPath

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


            ' Save Datatable to file 

            Dim MyFileName As String = SaveFileDialog1.FileName ' Where to write to? 

            FileOpen(1, MyFileName, OpenMode.Output) ' Open a text file for writing 

            PrintLine(1, "1.0:KSF - Synchrontester-Frame") ' Print text to the test file 

            PrintLine(1, AktMag(0).ToString + "|" + AktMag(1).ToString + "|" + AktMag(2).ToString + "|" + AktMag(3).ToString) ' Print text to the test file 

            PrintLine(1, AktOff(0).ToString + "|" + AktOff(1).ToString + "|" + AktOff(2).ToString + "|" + AktOff(3).ToString) ' Print text to the test file 

            For I = 0 To 199 ' Save Datatable

                PrintLine(1, DataByte(0, I).ToString + "|" + DataByte(1, I).ToString + "|" + DataByte(2, I).ToString + "|" + DataByte(3, I).ToString) ' Print text to the test file 

            Next

        End If

        FileClose(1) ' Close the file 
    End Sub

    Private Sub ChNormY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNormY.CheckedChanged

        ' Redraws the current frame with the new vertical scaling option.
        DrawGraph()

    End Sub

    Private Sub ChNormX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChNormX.CheckedChanged

        ' Redraws the current frame with or without phase alignment.
        DrawGraph()

    End Sub

    Private Sub HDep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HDep.ValueChanged
        ' ReDim Preserve may only change the last dimension, so just the slot count follows
        ' HDep.Value, keeping slots 1 to HDep.Value addressable by the ring.
        ReDim Preserve MaxHist(4, CInt(HDep.Value))
        ReDim Preserve MinHist(4, CInt(HDep.Value))
        ReDim Preserve AvgHist(4, CInt(HDep.Value))
        ReDim Preserve DrehHist(CInt(HDep.Value))
    End Sub

    'protocol stream in File
    Private Sub ProtStreamFileSchreiben()
        Dim I As Integer
        ' Writes header, active scaling and every recorded frame; Mainform_Load's FillCOMPortList
        ' lists .kss files from the program folder, from where such a recording can be replayed.
        SaveFileDialog1.Filter = "Streams (*.kss)|*.kss"
        SaveFileDialog1.InitialDirectory = Application.StartupPath

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim MyFileName As String = SaveFileDialog1.FileName ' Where to write to? 

            FileOpen(1, MyFileName, OpenMode.Output) ' Open a text file for writing 

            PrintLine(1, "1.0:KSS - Synchrontester-Stream") ' Print text to the test file 

            PrintLine(1, AktMag(0).ToString + "|" + AktMag(1).ToString + "|" + AktMag(2).ToString + "|" + AktMag(3).ToString) ' Print text to the test file 

            PrintLine(1, AktOff(0).ToString + "|" + AktOff(1).ToString + "|" + AktOff(2).ToString + "|" + AktOff(3).ToString) ' Print text to the test file 
            ' Save Datatable

            For I = 0 To pstream.Count - 1
                PrintLine(1, pstream(I)) ' Print text to the test file 

            Next

        End If

        FileClose(1) ' Close the file 

    End Sub

    Private Sub ChProtokol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChProtokol.CheckedChanged

        ' Checking starts a fresh recording; unchecking writes out what was recorded so far.
        If ChProtokol.Checked Then
            pstream.Clear()
        Else
            ProtStreamFileSchreiben()
        End If


    End Sub
#End Region 'Draw Graph 
End Class
