' Stand-in for the SciCom GPS toolkit, which no package registry serves: a small working
' replacement with only the members that Form1 uses. It reads NMEA 0183 sentences from a serial
' port and reports GGA and RMC readings as events, raised on the thread that opened the port.

Public Class GPSToolKit
    Inherits Component

    ' How long AutoDetectGPS listens on each port for a sentence.
    Private Const DetectMilliseconds As Integer = 3000

    Public Event GPSConnected As EventHandler
    Public Event GPSDisconnected As EventHandler
    Public Event OnPositionUpdate(ByVal sender As Object, ByVal e As PositionUpdateEventArgs)

    ' The open port's reading session; a reader of an earlier session stops quietly.
    Private session As Object
    Private fix As Boolean
    Private lat, lon, alt, knots, course As Double?

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public Function GetSystemPorts() As String()
        Return System.IO.Ports.SerialPort.GetPortNames()
    End Function

    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            Return session IsNot Nothing
        End Get
    End Property

    Public Sub Open(ByVal port As String)
        Start(port, OpenPort(port))
    End Sub

    ' Tries each system port in turn and keeps the first that delivers NMEA sentences.
    Public Sub AutoDetectGPS()
        For Each port As String In GetSystemPorts()
            Dim reader As StreamReader = Nothing
            Dim found As Boolean = False
            ' A port that sends nothing can block a read for good, so each try runs on its own thread.
            Dim attempt As New Thread(Sub()
                                          Try
                                              reader = OpenPort(port)
                                              Dim line As String
                                              Do
                                                  line = reader.ReadLine()
                                              Loop Until line Is Nothing OrElse Fields(line) IsNot Nothing
                                              found = line IsNot Nothing
                                          Catch ex As Exception
                                          End Try
                                      End Sub)
            attempt.IsBackground = True
            attempt.Start()
            If attempt.Join(DetectMilliseconds) AndAlso found Then
                Start(port, reader)
                Return
            End If
        Next
        Throw New IOException("No GPS receiver found on the system ports.")
    End Sub

    Public Sub Close()
        session = Nothing
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Close()
        MyBase.Dispose(disposing)
    End Sub

    ' The port is read as a character-device stream, which also serves a pseudo-terminal.
    Private Shared Function OpenPort(ByVal port As String) As StreamReader
        Return New StreamReader(New FileStream(port, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), Text.Encoding.ASCII)
    End Function

    Private Sub Start(ByVal port As String, ByVal reader As StreamReader)
        Dim context As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext())
        Dim own As New Object()
        session = own
        Dim listener As New Thread(Sub() Listen(own, context, port, reader))
        listener.IsBackground = True
        listener.Start()
    End Sub

    ' Reads the port until Close. When reading fails or the stream ends, GPSDisconnected is raised
    ' and the port is opened again until sentences return.
    Private Sub Listen(ByVal own As Object, ByVal context As SynchronizationContext, ByVal port As String, ByVal reader As StreamReader)
        Dim connected As Boolean = False
        Dim raise = Sub(action As Action) context.Post(Sub(state) If session Is own Then action(), Nothing)
        Do While session Is own
            Try
                If reader Is Nothing Then reader = OpenPort(port)
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Throw New EndOfStreamException()
                If session IsNot own Then Exit Do
                Dim f As String() = Fields(line)
                If f IsNot Nothing Then
                    If Not connected Then
                        connected = True
                        raise(Sub() RaiseEvent GPSConnected(Me, EventArgs.Empty))
                    End If
                    Dim e As PositionUpdateEventArgs = Update(f)
                    If e IsNot Nothing Then raise(Sub() RaiseEvent OnPositionUpdate(Me, e))
                End If
            Catch ex As Exception
                If reader IsNot Nothing Then
                    reader.Dispose()
                    reader = Nothing
                    connected = False
                    raise(Sub() RaiseEvent GPSDisconnected(Me, EventArgs.Empty))
                End If
                Thread.Sleep(1000)
            End Try
        Loop
        If reader IsNot Nothing Then reader.Dispose()
    End Sub

    ' The fields of an NMEA sentence "$...*hh", or Nothing when the line is none or its checksum
    ' doesn't match.
    Private Shared Function Fields(ByVal line As String) As String()
        Dim star As Integer = line.LastIndexOf("*"c)
        If Not line.StartsWith("$") OrElse star < 1 OrElse line.Length < star + 3 Then Return Nothing
        Dim body As String = line.Substring(1, star - 1)
        Dim sum As Integer = 0
        For Each c As Char In body
            sum = sum Xor AscW(c)
        Next
        Dim given As Integer
        If Not Integer.TryParse(line.Substring(star + 1, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, given) OrElse given <> sum Then Return Nothing
        Return body.Split(","c)
    End Function

    ' Takes in a GGA or RMC sentence and gives the latest values of both; Nothing for other sentences.
    Private Function Update(ByVal f As String()) As PositionUpdateEventArgs
        If f(0).EndsWith("GGA") AndAlso f.Length > 9 Then
            fix = Number(f(6)).GetValueOrDefault() >= 1
            lat = Degrees(f(2), f(3))
            lon = Degrees(f(4), f(5))
            alt = Number(f(9))
        ElseIf f(0).EndsWith("RMC") AndAlso f.Length > 8 Then
            fix = f(2) = "A"
            lat = Degrees(f(3), f(4))
            lon = Degrees(f(5), f(6))
            knots = Number(f(7))
            course = Number(f(8))
        Else
            Return Nothing
        End If
        Dim position As New Position(fix AndAlso lat.HasValue AndAlso lon.HasValue,
                                     New Latitude(fix AndAlso lat.HasValue, lat.GetValueOrDefault()),
                                     New Longitude(fix AndAlso lon.HasValue, lon.GetValueOrDefault()),
                                     New Altitude(fix AndAlso alt.HasValue, alt.GetValueOrDefault()))
        Return New PositionUpdateEventArgs(position,
                                           New Speed(fix AndAlso knots.HasValue, knots.GetValueOrDefault() * 1.852),
                                           New Angle(fix AndAlso course.HasValue, course.GetValueOrDefault()))
    End Function

    Private Shared Function Number(ByVal field As String) As Double?
        Dim value As Double
        If Double.TryParse(field, NumberStyles.Float, CultureInfo.InvariantCulture, value) Then Return value
        Return Nothing
    End Function

    ' ddmm.mmmm (dddmm.mmmm for longitude) with its hemisphere to decimal degrees, south and west negative.
    Private Shared Function Degrees(ByVal field As String, ByVal hemisphere As String) As Double?
        Dim value As Double? = Number(field)
        If Not value.HasValue Then Return Nothing
        Dim result As Double = Math.Floor(value.Value / 100) + (value.Value Mod 100) / 60
        Return If(hemisphere = "S" OrElse hemisphere = "W", -result, result)
    End Function

End Class

Public Class PositionUpdateEventArgs
    Inherits EventArgs

    Public Sub New(ByVal position As Position, ByVal speed As Speed, ByVal trueCourse As Angle)
        Me.Position = position
        Me.Speed = speed
        Me.TrueCourse = trueCourse
    End Sub

    Public ReadOnly Property Position As Position
    Public ReadOnly Property Speed As Speed
    Public ReadOnly Property TrueCourse As Angle
End Class

Public Class Position
    Public Sub New(ByVal valid As Boolean, ByVal latitude As Latitude, ByVal longitude As Longitude, ByVal altitude As Altitude)
        IsValid = valid
        Me.Latitude = latitude
        Me.Longitude = longitude
        Me.Altitude = altitude
    End Sub

    Public ReadOnly Property IsValid As Boolean
    Public ReadOnly Property Latitude As Latitude
    Public ReadOnly Property Longitude As Longitude
    Public ReadOnly Property Altitude As Altitude
End Class

Public Class Angle
    Public Sub New(ByVal valid As Boolean, ByVal degrees As Double)
        IsValid = valid
        ValueInDegrees = degrees
    End Sub

    Public ReadOnly Property IsValid As Boolean
    Public ReadOnly Property ValueInDegrees As Double

    Public Function ToDecimalDegreesString() As String
        Return ValueInDegrees.ToString("0.000000")
    End Function
End Class

Public Class Latitude
    Inherits Angle

    Public Sub New(ByVal valid As Boolean, ByVal degrees As Double)
        MyBase.New(valid, degrees)
    End Sub
End Class

Public Class Longitude
    Inherits Angle

    Public Sub New(ByVal valid As Boolean, ByVal degrees As Double)
        MyBase.New(valid, degrees)
    End Sub
End Class

Public Class Altitude
    Public Sub New(ByVal valid As Boolean, ByVal meters As Double)
        IsValid = valid
        ValueInMeters = meters
    End Sub

    Public ReadOnly Property IsValid As Boolean
    Public ReadOnly Property ValueInMeters As Double
End Class

Public Class Speed
    Public Sub New(ByVal valid As Boolean, ByVal kph As Double)
        IsValid = valid
        ValueInKPH = kph
    End Sub

    Public ReadOnly Property IsValid As Boolean
    Public ReadOnly Property ValueInKPH As Double
End Class
