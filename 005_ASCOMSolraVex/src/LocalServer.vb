' The local server that serves Dome, Switch, SafetyMonitor and ObservingConditions: its start (Sub Main),
' the base class of the served classes and the attribute naming them. With no COM here the served classes
' are made in-process by their clients (CreateObject/ProgID).

''' <summary>
''' Names a class the local server serves.
''' </summary>
<AttributeUsage(AttributeTargets.Class)>
Public Class ServedClassNameAttribute
    Inherits Attribute

    Public ReadOnly Property DisplayName As String

    Public Sub New(ByVal servedClassName As String)
        DisplayName = servedClassName
    End Sub
End Class

''' <summary>
''' The Dome driver's members as the local server hands them out: the IDomeV2 members again.
''' </summary>
Public Interface IMiveViaLSInterface
    Inherits Global.ASCOM.DeviceInterface.IDomeV2
    Property Connected As Boolean
    Sub AbortSlew()
    ReadOnly Property Altitude As Double
    ReadOnly Property AtHome As Boolean
    ReadOnly Property AtPark As Boolean
    ReadOnly Property Azimuth As Double
    ReadOnly Property CanFindHome As Boolean
    ReadOnly Property CanPark As Boolean
    ReadOnly Property CanSetAltitude As Boolean
    ReadOnly Property CanSetAzimuth As Boolean
    ReadOnly Property CanSetPark As Boolean
    ReadOnly Property CanSetShutter As Boolean
    ReadOnly Property CanSlave As Boolean
    ReadOnly Property CanSyncAzimuth As Boolean
    Sub CommandBlind(ByVal Command As String, Optional ByVal Raw As Boolean = False)
    Function CommandBool(ByVal Command As String, Optional ByVal Raw As Boolean = False) As Boolean
    Function CommandString(ByVal Command As String, Optional ByVal Raw As Boolean = False) As String
    ReadOnly Property Description As String
    ReadOnly Property DriverInfo As String
    ReadOnly Property DriverVersion As String
    ReadOnly Property InterfaceVersion As Short
    ReadOnly Property Name As String
    Sub CloseShutter()
    Sub OpenShutter()
    Sub Park()
    Sub FindHome()
    Sub SetPark()
    Sub SetupDialog()
    ReadOnly Property ShutterStatus As Global.ASCOM.DeviceInterface.ShutterState
    Property Slaved As Boolean
    ReadOnly Property Slewing As Boolean
    Sub SlewToAltitude(ByVal Altitude As Double)
    Sub SlewToAzimuth(ByVal Azimuth As Double)
    Sub SyncToAzimuth(ByVal Azimuth As Double)
    ReadOnly Property SupportedActions As ArrayList
    Function Action(ByVal ActionName As String, ByVal ActionParameters As String) As String
    Sub Dispose()
End Interface

Namespace LocalServer.ASCOM.SolraVex

    ''' <summary>
    ''' Base of every served class: counts the objects the server has handed out.
    ''' </summary>
    Public MustInherit Class ReferenceCountedObjectBase
        Private Shared s_objectCount As Integer = 0

        Public Shared ReadOnly Property ObjectCount As Integer
            Get
                Return s_objectCount
            End Get
        End Property

        ' A client's first served object starts the window and card as Sub Main does (a Dome, when connected).
        Public Sub New()
            If Threading.Interlocked.Increment(s_objectCount) = 1 AndAlso Not TypeOf Me Is Dome Then
                Dim window As Form = New Dome().Form
            End If
        End Sub

        Protected Overrides Sub Finalize()
            Threading.Interlocked.Decrement(s_objectCount)
            MyBase.Finalize()
        End Sub
    End Class

    Friend Module Server

        ''' <summary>
        ''' Creates the main window through the Dome driver (the window's constructor starts the driver
        ''' and shows it), hands the command line to the driver's command processor and runs the
        ''' message loop until the window closes.
        ''' </summary>
        <STAThread()>
        Sub Main(args As String())
            If args.Length > 0 Then
                Select Case args(0).ToLower()
                    Case "-register", "/register", "-regserver", "/regserver"
                        RegisterObjects(True) : Return
                    Case "-unregister", "/unregister", "-unregserver", "/unregserver"
                        RegisterObjects(False) : Return
                End Select
            End If
            Application.EnableVisualStyles()
            Dim driver As New Dome()
            Dim window As Form = driver.Form
            driver.ProcessParameters(args)
            Application.Run(window)
        End Sub

        ''' <summary>
        ''' Registers, or unregisters, every served class (marked ServedClassName) in the ASCOM profile
        ''' under its ProgId, with its device type taken from the class name, and runs the class's own
        ''' COM registration function where it has one.
        ''' </summary>
        Friend Sub RegisterObjects(ByVal bRegister As Boolean)
            For Each served As Type In GetType(Server).Assembly.GetTypes()
                Dim attr = CType(Attribute.GetCustomAttribute(served, GetType(ServedClassNameAttribute)), ServedClassNameAttribute)
                If attr Is Nothing Then Continue For
                Dim progId As String = Runtime.InteropServices.Marshal.GenerateProgIdForType(served)
                Using P As New Global.ASCOM.Utilities.Profile() With {.DeviceType = served.Name}
                    If bRegister Then
                        P.Register(progId, attr.DisplayName)
                    Else
                        P.Unregister(progId)
                    End If
                End Using
                Dim registration As Type = If(bRegister, GetType(Runtime.InteropServices.ComRegisterFunctionAttribute), GetType(Runtime.InteropServices.ComUnregisterFunctionAttribute))
                For Each m In served.GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                    If m.IsDefined(registration, False) Then m.Invoke(Nothing, {served})
                Next
            Next
        End Sub

    End Module

End Namespace
