' Stand-in for the OpenNETCF Smart Device Framework (device UI library): only the members the
' program calls, built on the desktop Windows Forms controls.
Imports System.Windows.Forms

Namespace OpenNETCF.Windows.Forms

    Public Class LinkLabel2LinkClickedEventArgs
        Inherits System.EventArgs
    End Class

    Public Delegate Sub LinkLabel2LinkClickedEventHandler(ByVal sender As Object, ByVal e As LinkLabel2LinkClickedEventArgs)

    ''' <summary>A label drawn as a link that raises LinkClicked when it is clicked.</summary>
    Public Class LinkLabel2
        Inherits System.Windows.Forms.Label

        Public Event LinkClicked As LinkLabel2LinkClickedEventHandler

        Public Sub New()
            Cursor = Cursors.Hand
        End Sub

        Public Property LinkColor() As System.Drawing.Color
            Get
                Return ForeColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                ForeColor = value
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            MyBase.OnClick(e)
            RaiseEvent LinkClicked(Me, New LinkLabel2LinkClickedEventArgs())
        End Sub
    End Class

    Public Class Button2
        Inherits System.Windows.Forms.Button

        Public Property BorderColor() As System.Drawing.Color
        Public Property ActiveBackColor() As System.Drawing.Color
        Public Property TransparentImage() As Boolean
    End Class

    Public Class GroupBox
        Inherits System.Windows.Forms.GroupBox
    End Class

End Namespace

Namespace OpenNETCF.Win32
    Public Class Win32Window
        ''' <summary>There are no native windows to find here: 0, as for a window that is not there.</summary>
        Public Shared Function FindWindow(ByVal className As String, ByVal windowName As String) As Integer
            Return 0
        End Function
    End Class
End Namespace

Namespace OpenNETCF.WindowsCE
    Public Class DeviceManagement
        ''' <summary>The machine's id stands in for the device id.</summary>
        Public Shared Function GetDeviceID() As String
            Dim id As String = ""
            If System.IO.File.Exists("/etc/machine-id") Then id = System.IO.File.ReadAllText("/etc/machine-id").Trim()
            If id = "" Then id = System.Environment.MachineName
            Return id.ToUpper()
        End Function
    End Class
End Namespace

Namespace OpenNETCF.Threading
    Public Class Thread2
    End Class
End Namespace
