' Designer-generated partial Windows form holding context menus, checked list boxes, and public
' CommunicationPipe and FirmwareUpdate objects.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Dim at class level makes these fields private to the form.
    ''' </summary>
    Dim FreqCMS, BandwidthCMS As ContextMenuStrip
    Dim TrigCLBs As List(Of CheckedListBox)
    Public MyCommPipe As CommunicationPipe
    Public MyFirmwareUpdate As FirmwareUpdate
End Class
