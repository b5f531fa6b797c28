''' <summary>
''' Shown at every start, before the device checks in frmMain_Load. The catheter style chosen here
''' sets m_CatheterStyle, which decides the devices Linkdevice_FT245R accepts, and the device is
''' then linked (USB MDG-08A by a second call, the first only records it). A failed link is not
''' reported here: frmMain's RealTime timer shows the link status and relinks while LinkDeviceOK
''' is False, except a USB MDG-08A, which 连接设备 relinks.
''' </summary>
Public Class frmHardSelected
    ''' <summary>
    ''' Handed on from the login dialog (0 without it).
    ''' </summary>
    Public iLoginDelay As Long = 0

    Private Sub frmHardSelected_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_CatheterStyle = "固态" Then
            rdoSolid.Checked = True
        Else
            rdoLiquid.Checked = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every way of closing takes the checked style, so the start never goes on without one.
    ''' </summary>
    Private Sub frmHardSelected_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If rdoSolid.Checked Then
            m_CatheterStyle = "固态"
        Else
            m_CatheterStyle = "液态"
        End If
        lblInfo.Text = "正在连接设备..."
        lblInfo.Refresh()
        If Linkdevice_FT245R(hardstr) And Not LinkDeviceOK Then Linkdevice_FT245R(hardstr)
    End Sub
End Class
