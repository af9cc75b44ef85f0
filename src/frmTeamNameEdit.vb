' Dialog that edits one team name. The name from the constructor or TeamName fills the text box on
' Load. OK copies the text back, sets Modified when it differs and returns OK only then; Cancel
' always returns Cancel.
Imports System.Windows.Forms

Public Class frmTeamNameEdit
    Private m_ModifyFlag As Boolean = False
    Private m_Name As String

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Sub New(ByVal st As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_Name = st
    End Sub

    Private Sub frmTeamNameEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetControlData()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        GetControlData()
        ' An unchanged name sets no result here, so OK reaches the caller only after a real edit.
        If Modified Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub GetControlData()
        ' VB string comparison treats Nothing as equal to an empty string, so an unset name with
        ' an empty box counts as unchanged. The flag is never cleared here, only through Modified.
        If m_Name <> tbTeamName.Text Then
            m_ModifyFlag = True
            m_Name = tbTeamName.Text
        End If
    End Sub

    Private Sub SetControlData()
        tbTeamName.Text = m_Name
    End Sub

    Public Property TeamName() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property Modified() As Boolean
        Get
            Return m_ModifyFlag
        End Get
        Set(ByVal value As Boolean)
            m_ModifyFlag = value
        End Set
    End Property

End Class
