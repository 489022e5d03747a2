' Shows a progress dialog. Callers write status text into three labels and push a percentage into
' a progress bar, which is clamped to the bar's range. The cancel flag exposed by Cancel is set by
' the Cancel button, and by a user-initiated close unless CloseForce was set true first. Load
' resets the bar to 0..100 and clears the flag.
Imports VB = Microsoft.VisualBasic
Public Class frmProgress
    Private mblnCancel As Boolean

    ''' <summary>
    ''' Any exception raised by IsFile is swallowed. An omitted FileName passes an empty string.
    ''' </summary>
    Public Sub AniFile(Optional ByVal FileName As String = "")
        Try
            IsFile(FileName)
        Catch ex As Exception
        End Try
    End Sub

    Public Property MessageTitle() As String
        Get
            MessageTitle = lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

    Public Property MessageTotal() As String
        Get
            MessageTotal = lblDownloadNow.Text
        End Get
        Set(ByVal value As String)
            lblDownloadNow.Text = value
        End Set
    End Property

    Public Property MessageRemain() As String
        Get
            MessageRemain = lblRemain.Text
        End Get
        Set(ByVal value As String)
            lblRemain.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The value is clamped to the bar's current range before it is assigned. With the 0..100 range
    ''' that Load sets, 150 becomes 100 and -5 becomes 0. Any other failure is ignored because of On
    ''' Error Resume Next.
    ''' </summary>
    Public WriteOnly Property Percent() As Short
        Set(ByVal Value As Short)
            On Error Resume Next
            With pbrStatus
                If Value < CShort(.Minimum) Then
                    Value = CShort(.Minimum)
                End If
                If Value > CShort(.Maximum) Then
                    Value = CShort(.Maximum)
                End If
                .Value = Value
            End With
            On Error GoTo 0
        End Set
    End Property

    Public Property Cancel() As Boolean
        Get
            Cancel = mblnCancel
        End Get
        Set(ByVal Value As Boolean)
            mblnCancel = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles btnCancel.Click
        mblnCancel = True
    End Sub

    ''' <summary>
    ''' When true, FormClosing leaves the cancel flag untouched, so code can close the form without
    ''' it reading as a user cancel.
    ''' </summary>
    Private mbCloseForce As Boolean = False
    Public WriteOnly Property CloseForce() As Boolean
        Set(value As Boolean)
            mbCloseForce = value
        End Set
    End Property

    ''' <summary>
    ''' Only a user-initiated close sets the cancel flag. The close itself is never blocked, because
    ''' eventArgs.Cancel is not set.
    ''' </summary>
    Private Sub frmProgress_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        If Not mbCloseForce Then
            If eventArgs.CloseReason = CloseReason.UserClosing Then
                mblnCancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The range, value and flag are reset on each load, so a reused form starts at 0 and
    ''' uncancelled. Errors here are ignored.
    ''' </summary>
    Private Sub frmProgress_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next
        MoveForm(Me, 2, 2)
        Me.Text = ""
        lblMessage.Text = ""
        pbrStatus.Minimum = 0
        pbrStatus.Maximum = 100
        pbrStatus.Value = 0
        mblnCancel = False
        On Error GoTo 0
    End Sub
End Class
