' On load, shows an expiry label built from ExpireDate, then calls CheckValidity, Initialize and
' AutoRun in that order.
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Partial Public Class CX4
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The month abbreviation follows the current culture.
        DateStr = "Utgår " & Format(ExpireDate, "MMM yyyy")
        ToolStripTextBox1.Text = DateStr
        CheckValidity()
        Initialize()
        AutoRun()
    End Sub
End Class
