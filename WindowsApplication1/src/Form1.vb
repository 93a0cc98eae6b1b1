' Lets the user pick a serial port, or index 0 for auto-detection, then start or stop reading from
' a GPS device through the toolkit component myGPSToolKit. The start button's click handler
' toggles on IsPortOpen, so a single button both opens and closes the port. While the port is
' open, the toolkit raises position, connect and disconnect events. Their handlers copy latitude,
' longitude, altitude, speed and course into text boxes and report progress in txtStatus.
Imports SciCom.GPSToolKit

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Fills the port list before the user can press start, because cmdStart_Click reads
    ''' ComboPort's index and text.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Find all available COM ports

        Dim strPort As String

        ' Get the COM ports
        Try
            ' Names are added in the order GetSystemPorts returns them. If the enumeration throws
            ' partway, the names already added stay, and the COM1–COM16 fallback is appended after
            ' them.
            For Each strPort In Me.myGPSToolKit.GetSystemPorts
                ComboPort.Items.Add(strPort)
            Next
        Catch ex As Exception
            ' add default values if problem
            ComboPort.Items.Add("COM1")
            ComboPort.Items.Add("COM2")
            ComboPort.Items.Add("COM3")
            ComboPort.Items.Add("COM4")
            ComboPort.Items.Add("COM5")
            ComboPort.Items.Add("COM6")
            ComboPort.Items.Add("COM7")
            ComboPort.Items.Add("COM8")
            ComboPort.Items.Add("COM9")
            ComboPort.Items.Add("COM10")
            ComboPort.Items.Add("COM11")
            ComboPort.Items.Add("COM12")
            ComboPort.Items.Add("COM13")
            ComboPort.Items.Add("COM14")
            ComboPort.Items.Add("COM15")
            ComboPort.Items.Add("COM16")
        End Try

        ' select auto detect
        ComboPort.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' If Open or AutoDetectGPS throws, the lines after it are skipped. The button caption and the
    ''' combo state are then left unchanged, and only the exception message shows.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Click

        Try


            If myGPSToolKit.IsPortOpen = False Then
                If ComboPort.SelectedIndex = 0 Then
                    txtStatus.Text = "شناسایی اتوماتیک جی پی اس"
                    ' Repaints the status box at once, so the message is visible before
                    ' AutoDetectGPS runs on this thread.
                    txtStatus.Refresh()
                    myGPSToolKit.AutoDetectGPS()
                Else
                    myGPSToolKit.Open(ComboPort.Text)
                    txtStatus.Text = "پورت فعال شد .لطفا برای دریافت اطلاعات منتظر باشید"
                End If
                cmdStart.Text = "توقف"
                ' Locks the port choice while a session is open; closing re-enables it.
                ComboPort.Enabled = False
            Else
                myGPSToolKit.Close()
                ComboPort.Enabled = True
                cmdStart.Text = "دریافت"
            End If

        Catch ex As Exception
            txtStatus.Text = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Each field is checked on its own IsValid. An update can therefore show a valid speed beside
    ''' a placeholder position.
    ''' </summary>
    Private Sub myGPSToolKit_OnPositionUpdate(ByVal sender As Object, ByVal e As SciCom.GPSToolKit.PositionUpdateEventArgs) Handles myGPSToolKit.OnPositionUpdate
        Dim lat As Latitude
        Dim lon As Longitude
        Dim alt As Altitude
        Dim spd As Speed
        Dim ang As Angle

        txtStatus.Text = "خواندن اطلاعات از دستگاه جی پی اس"

        If e.Position.IsValid = True Then

            lat = e.Position.Latitude
            lon = e.Position.Longitude
            txtLat.Text = lat.ToDecimalDegreesString()
            txtLon.Text = lon.ToDecimalDegreesString()

        Else

            txtLat.Text = "اطلاعاتی نیست"
            txtLon.Text = "اطلاعاتی نیست"

        End If

        ' Altitude
        alt = e.Position.Altitude
        If alt.IsValid = True Then
            ' One decimal place, for example 123.456 becomes "123.5 m".
            txtAlt.Text = alt.ValueInMeters.ToString("0.0") & " m"
        Else
            txtAlt.Text = "اطلاعاتی نیست"
        End If

        ' Speed
        spd = e.Speed
        If spd.IsValid = True Then
            txtSpeed.Text = spd.ValueInKPH.ToString("0.0") & " kph"

        Else
            txtSpeed.Text = "اطلاعاتی نیست"
        End If

        ' Bearing
        ang = e.TrueCourse
        If ang.IsValid = True Then
            ' Plain ToString with no fixed format, unlike altitude and speed.
            txtTrueCourse.Text = ang.ValueInDegrees.ToString
        Else
            txtTrueCourse.Text = "اطلاعاتی نیست"
        End If

    End Sub

    Private Sub myGPSToolKit_GPSConnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles myGPSToolKit.GPSConnected
        txtStatus.Text = "اتصال برقرار شد لطفا تا پایان دریافت اطلاعات منتظر باشید"
    End Sub

    Private Sub myGPSToolKit_GPSDisconnected(ByVal sender As Object, ByVal e As System.EventArgs) Handles myGPSToolKit.GPSDisconnected
        ' Only reports a lost device while the port is still open, so a user-initiated Close shows
        ' no message here.
        If myGPSToolKit.IsPortOpen = True Then
            txtStatus.Text = "پورت بسته است .لطفا تا فعال شدن دوباره منتظر باشید"

        End If
    End Sub


End Class
