''' <summary>
''' Shows the progress of a split batch in a window that the splitting module drives from outside.
''' Cancel sets the shared CancelFlag, which the batch loop checks after each file, and OK only
''' hides the form so the same instance can be shown again.
''' </summary>
Public Class frmProgress

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        CancelFlag = True

    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Me.Hide()

    End Sub

End Class
