' Wraps a late-bound COM object created from the Seletek.SeletekIO ProgID, passing digital pin
' reads and writes and two temperature readings directly to it, while Link only records a flag
' locally.
Option Explicit On
Imports ASCOM.Utilities
Imports System.Runtime.InteropServices.Marshal
Imports System.Timers
Imports System.Windows.Forms
Imports ASCOM.Astrometry
Imports ASCOM.DeviceInterface

Public Class Seletek_PlatyPlus

    Public Seletek As Object

    Public Sub New()
        ' CreateObject resolves the ProgID at run time, so construction throws if that COM class
        ' is not registered.
        Seletek = CreateObject("Seletek.SeletekIO")
    End Sub

    Private m_link As Boolean

    Property Link() As Boolean
        Get
            Return m_link
        End Get
        Set(ByVal value As Boolean)
            Try
                If value Then
                    m_link = True
                Else
                    m_link = False
                End If

            Catch ex As Exception
                m_link = False
            End Try
        End Set
    End Property

    Property PinState(ByVal port As Long, ByVal pinNo As Long) As Boolean
        Get
            ' CBool maps a numeric nonzero result to True and zero to False.
            Return CBool(Seletek.readdig(port, pinNo))
        End Get
        Set(ByVal state As Boolean)
            ' Assigns through the object's parameterized WriteDig property, resolved late-bound at
            ' run time.
            Seletek.WriteDig(port, pinNo) = state
        End Set
    End Property

    Public ReadOnly Property TemperatureIn() As Long
        Get
            ' A fractional reading is rounded to a whole Long, with .5 going to the nearest even
            ' number.
            Return CType(Seletek.GetIntSensorTemp, Long)
        End Get
    End Property

    Public ReadOnly Property TemperatureOut() As Long
        Get
            Return CType(Seletek.GetExtSensorTemp, Long)
        End Get
    End Property
End Class
