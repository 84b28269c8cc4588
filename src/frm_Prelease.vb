''' <summary>
''' Shows a pre-release warning form that tells the user how many days remain before the build
''' expires. The constructor stores the day count, the Load handler then styles the text boxes and
''' fills in the fixed messages plus that count, and the OK button closes the form. The count must
''' be passed to the constructor because Load reads it.
''' </summary>
Public Class frm_Prelease
    ''' <summary>
    ''' Day count shown in the expiry message; always zero or positive.
    ''' </summary>
    Dim wrkDays As Integer

    Public Sub New(ByVal newDays As Integer)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        wrkDays = Math.Abs(newDays)
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so wrkDays already holds the count shown here.
    ''' </summary>
    Private Sub Prelease_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "This Version of SyveVel is a Pre-Release"
        Me.tbox_Info1.Font = New Font(Me.tbox_Info1.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info2.Font = New Font(Me.tbox_Info2.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info3.Font = New Font(Me.tbox_Info3.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info4.Font = New Font(Me.tbox_Info4.Name, 14, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info5.Font = New Font(Me.tbox_Info5.Name, 14, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info6.Font = New Font(Me.tbox_Info5.Name, 16, FontStyle.Bold Or FontStyle.Italic)
        Me.btn_OK.Font = New Font(Me.tbox_Info5.Name, 14, FontStyle.Bold Or FontStyle.Italic)
        Me.tbox_Info1.BorderStyle = BorderStyle.None
        Me.tbox_Info2.BorderStyle = BorderStyle.None
        Me.tbox_Info3.BorderStyle = BorderStyle.None
        Me.tbox_Info4.BorderStyle = BorderStyle.None
        Me.tbox_Info5.BorderStyle = BorderStyle.None
        Me.tbox_Info6.BorderStyle = BorderStyle.None
        Me.tbox_Info1.Text = "This version of SyveVel is a Pre-Release."
        Me.tbox_Info2.Text = "It must NOT be used to host real competitions."
        Me.tbox_Info3.Text = "It is for testing and demonstration purpose only."
        Me.tbox_Info4.Text = "This version of SyveVel has not passed the necessary testing and could potentially be unstable, hang or crash. Data corruption may be the outcome of such incidents."
        Me.tbox_Info5.Text = "If your intended use is not testing or demonstration then you should download the newest stable release found on www.stable-releases.example."
        ' With wrkDays = 7 this reads "This Pre-Release will expire in 7 days."
        Me.tbox_Info6.Text = "This Pre-Release will expire in " + CStr(Me.wrkDays) + " days."
        Me.btn_OK.Text = "Press OK to continue"
    End Sub

    ''' <summary>
    ''' Closing is the only action; nothing is returned to the caller.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub
End Class
