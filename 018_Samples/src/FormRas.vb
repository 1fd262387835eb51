Imports EncXControls
Imports System.Configuration
Imports System.IO

Public Class FormRas
    Inherits System.Windows.Forms.Form

    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.Run(New FormRas())
    End Sub

' Members
Private libr As New ENCX.Library
Private renc As New ENCX.RasManager
Private draw As New ENCX.RasDraw
''' <summary>
''' Change events reach the handler below only after Register in Form1_Load.
''' </summary>
Private WithEvents notify As New ENCX.DongleObserver

Sub New()
    InitializeComponent()
    ' Font same on all machines
    Me.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!)
End Sub

Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Construct the ENCX library
    libr.Construct("", "")

    ' Announce the library state
    Label1.Text = "DFS File valid = " + libr.ValidDFSFile.ToString

    ' Open the raster ENC folder
    Try
        ' A failed open is only reported, so loading continues without charts.
        renc.OpenRasFolder(libr, GetRencPath())
    Catch ex As Exception
        MessageBox.Show("Error opening RENC: " + ex.ToString)
    End Try

    ' Initialise the RasControl
    RasControl1.Init(draw, libr.Dongle)

    ' Set magnification as read by control
    magnifyCtrl.Value = RasControl1.Magnify

    ' Reflect status of dongle
    UpdateDongleLabel()

    ' Connect observer to library's dongle
    notify.Register(libr.Dongle)
End Sub

Private Function GetRencPath() As String
    ' Where is the raster set present
    Dim rencPath As String = ConfigurationManager.AppSettings("RencPath")
    ' A blank or whitespace-only setting falls back to the default install folder.
    If Not String.IsNullOrWhiteSpace(rencPath) Then
        Return rencPath
    End If

    ' Use default installation folder
    Dim progFiles As String
    ' On 64-bit Windows the default install is looked for under the 32-bit Program Files folder.
    If (Environment.Is64BitOperatingSystem) Then
        progFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
    Else
        progFiles = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
    End If
    rencPath = Path.Combine(progFiles, "ENCX SDK", "renc_demo")
    Return rencPath
End Function

Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    ' The chart name is passed exactly as typed, untrimmed.
    RasControl1.SetChart(renc, TextBox1.Text)
End Sub

Private Sub notify_OnDongleChangeEvt() Handles notify.OnDongleChangeEvt
    UpdateDongleLabel()
End Sub

Private Sub UpdateDongleLabel()
    Label2.Text = "Dongle " + libr.Dongle.DeviceName + vbNewLine
    Label2.Text += "State " + libr.Dongle.State.ToString
End Sub

Private Sub OnMagnifyValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles magnifyCtrl.ValueChanged
    ' Change value via control and then reread updated value
    RasControl1.MagnifyAtCentre(magnifyCtrl.Value)
    ' Setting Value raises ValueChanged again only if it differs, re-entering with the control's
    ' magnification; Magnify must lie within 25 to 4000 or this assignment throws.
    magnifyCtrl.Value = RasControl1.Magnify
End Sub

Private Sub OnRasControlMouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RasControl1.MouseWheel
    ' Must have been operated on RasControl so update to value of control
    magnifyCtrl.Value = RasControl1.Magnify
End Sub
End Class
