' Form that creates a DeltaMAX.Patch at load, shows its progress events in a progress bar, and on
' the Encode button passes the three text box paths to Encode, then displays the returned status.
Option Explicit On 

Public Class Main

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private WithEvents objDeltaMax As DeltaMAX.Patch


    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        objDeltaMax = New DeltaMAX.Patch

        objDeltaMax.LicenseKey = "DEMO"

    End Sub


    Private Sub objDeltaMax_OnProgress(ByVal PercentComplete As Double) Handles objDeltaMax.Progress

        ' CInt rounds the percentage to a whole number, so 42.6 shows as 43.
        Progress.Value = CInt(PercentComplete)

    End Sub

    Private Sub btnEncode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEncode.Click

        Dim iStatus As Long
        iStatus = objDeltaMax.Encode(Source.Text, Destination.Text, Diff.Text)

        MsgBox("Result = " & Str(iStatus))

    End Sub

End Class
