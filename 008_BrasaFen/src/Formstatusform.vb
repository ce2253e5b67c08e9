' Provides a progress dialog that stays above Microsoft Project and can be driven from a worker
' thread. While the form is visible, a WinForms timer re-applies topmost every 750 ms without
' moving, resizing or activating it. The visibility, bounds, TopMost and StatusLabel text setters
' check InvokeRequired. Off the UI thread they queue the change with BeginInvoke, so the caller
' returns before it takes effect. Cancel sets the shared bcanceltasks flag, and PrepareForBuild
' re-arms the button for the next run.
Imports System.Windows.Forms
Imports BrasaFen.BrasaFen.Common
Imports System.Runtime.InteropServices
Imports System
Imports System.ComponentModel
Imports Stuff
Public Class FormStatusform
    ' Keep form topmost (helps when MSProject reasserts topmost later)
    Private Declare Function SetWindowPos Lib "user32" _
 (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, _
 ByVal x As Integer, ByVal y As Integer, _
 ByVal cx As Integer, ByVal cy As Integer, _
 ByVal flags As Integer) As Boolean
    ' Constants for the SetWindowPos call
    Private Shared ReadOnly HWND_TOPMOST As IntPtr = New IntPtr(-1)
    Private Const SWP_NOSIZE As Integer = &H1
    Private Const SWP_NOMOVE As Integer = &H2
    Private Const SWP_NOACTIVATE As Integer = &H10
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, so KeepOnTop can use the handle directly.
    ''' </summary>
    Private WithEvents mTopTimer As System.Windows.Forms.Timer = _
        New System.Windows.Forms.Timer
    Private Sub KeepOnTop()
        Try
            ' This is skipped before the handle exists or while the form is hidden, so a tick
            ' never forces handle creation or raises a hidden form.
            If Me.IsHandleCreated AndAlso Me.Visible Then
                ' Make it topmost again
                SetWindowPos(Me.Handle, HWND_TOPMOST,
                           0, 0, 0, 0, SWP_NOSIZE Or SWP_NOACTIVATE Or SWP_NOMOVE)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub mTopTimer_Tick(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles mTopTimer.Tick
        KeepOnTop()
    End Sub
    Private Sub AfterVisible(ByVal value As Boolean)
        Try
            If value Then
                ' Start the timer when the form is visible.
                KeepOnTop()
                ' The topmost state is applied at once, then re-applied every 750 ms in case
                ' another window takes the top slot.
                mTopTimer.Interval = 750
                mTopTimer.Start()
            Else
                ' Otherwise, turn it off to save cycles.
                mTopTimer.Stop()
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub FormStatusform_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Falls back to "none detected" when the registry holds no file name.
        MSProjectFileName = Getregistrysetting("MSProjectFileName", "none detected")
        FileName.Text = "Project File: " & MSProjectFileName
        MoveTheForm(Me)
    End Sub
    Public Sub EnsureHandle()
        ' Reading Handle creates the window handle if needed. Before that, InvokeRequired reports
        ' false and BeginInvoke cannot marshal, so callers on another thread need this first.
        Dim h = Me.Handle
    End Sub
    Private Sub BTNCancel_Click(sender As Object, e As EventArgs) Handles BTNCancel.Click
        ' This only sets a shared flag, so the running operation must poll bcanceltasks to stop.
        ' The button stays disabled until PrepareForBuild runs.
        bcanceltasks = True
        BTNCancel.Enabled = False
        Label1.Text = "Canceling..."
    End Sub
    'safe methods to make format modifications to the dialog and other methods
    'that must have a handle created before calling.
    Public Sub PrepareForBuild()
        If InvokeRequired Then
            'invoke override
            Try
                ' Re-queues this same method on the UI thread, and any error while posting it is
                ' swallowed.
                Me.BeginInvoke(New MethodInvoker(AddressOf PrepareForBuild))
            Catch ex As Exception
            End Try
            Return
        End If
        ' Re-enables Cancel after an earlier click disabled it, and resets the prompt.
        BTNCancel.Enabled = True
        Label1.Text = "Click Cancel to stop this operation"
    End Sub


    'visablity
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        'invoke override
        If InvokeRequired Then
            Try
                ' The change is posted, not waited for, so Visible may still report the old value
                ' right after this returns.
                Me.BeginInvoke(New Action(Of Boolean)(AddressOf ApplyVisible), value)
            Catch ex As Exception
            End Try
            Return
        End If

        MyBase.SetVisibleCore(value)
        ' Starts or stops the topmost timer to match the new visibility.
        AfterVisible(value)
    End Sub
    Private Sub ApplyVisible(ByVal value As Boolean)
        MyBase.SetVisibleCore(value)
        AfterVisible(value)
    End Sub
    'bounds
    Protected Overrides Sub SetBoundsCore(
        ByVal x As Integer, ByVal y As Integer,
        ByVal width As Integer, ByVal height As Integer,
        ByVal specified As BoundsSpecified)
        'invoke override
        If InvokeRequired Then
            Try
                ' Packs all five bounds arguments into one posted call to ApplyBounds.
                Me.BeginInvoke(New Action(Of Integer, Integer, Integer, Integer, BoundsSpecified) _
                               (AddressOf ApplyBounds), x, y, width, height, specified)
            Catch ex As Exception
            End Try
            Return
        End If
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub
    Private Sub ApplyBounds(ByVal x As Integer, ByVal y As Integer,
        ByVal width As Integer, ByVal height As Integer,
        ByVal specified As BoundsSpecified)
        MyBase.SetBoundsCore(x, y, width, height, specified)
    End Sub
    'topmost
    Public Overloads Property TopMost As Boolean
        Get
            ' The getter reads the value directly, without marshalling.
            Return MyBase.TopMost
        End Get
        Set(ByVal value As Boolean)
            'invoke override
            If InvokeRequired Then
                Try
                    ' Overloads hides the base property, so this marshalling applies only when the
                    ' property is set through a FormStatusform reference. A Form reference sets
                    ' the base TopMost directly.
                    Me.BeginInvoke(New Action(Of Boolean)(AddressOf ApplyTopMost), value)
                Catch ex As Exception
                End Try
                Return
            End If
            MyBase.TopMost = value
        End Set
    End Property
    Private Sub ApplyTopMost(ByVal value As Boolean)
        MyBase.TopMost = value
    End Sub
End Class

''' <summary>
''' A Label whose Text can be set from any thread. Off the UI thread, the value is posted through
''' BeginInvoke and applied later by ApplyText.
''' </summary>
Public Class StatusLabel
    Inherits Label
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            'invoke override
            If InvokeRequired Then
                Try
                    Me.BeginInvoke(New Action(Of String)(AddressOf ApplyText), value)
                Catch ex As Exception
                End Try
                Return
            End If
            MyBase.Text = value
        End Set
    End Property

    Private Sub ApplyText(ByVal value As String)
        MyBase.Text = value
    End Sub
End Class
