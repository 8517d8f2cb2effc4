' Stand-in for AxMSWinsockLib.AxWinsock (the Winsock ActiveX control): an ordinary control that gives LocalIP.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Namespace AxMSWinsockLib

    Public Class AxWinsock
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private _state As AxHost.State

        Public Sub New()
            Visible = False
        End Sub

        Public Property OcxState() As AxHost.State
            Get
                Return _state
            End Get
            Set(ByVal value As AxHost.State)
                ' The state is only stored here and never applied, unlike AxHost, whose OcxState
                ' setter loads the ActiveX control's saved properties from it.
                _state = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' This machine's IPv4 address: the first one not on loopback, else 127.0.0.1.
        Public ReadOnly Property LocalIP() As String
            Get
                Try
                    For Each ni As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If ni.OperationalStatus = OperationalStatus.Up AndAlso ni.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                            For Each a As UnicastIPAddressInformation In ni.GetIPProperties().UnicastAddresses
                                If a.Address.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(a.Address) Then Return a.Address.ToString()
                            Next
                        End If
                    Next
                Catch ex As Exception
                End Try
                Return "127.0.0.1"
            End Get
        End Property
    End Class

End Namespace
