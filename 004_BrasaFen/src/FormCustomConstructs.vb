' A dialog form that declares the labels, buttons and panels for seven numbered symbols, each with
' a type, a note and three text labels, plus a pair of buttons. The constructor creates the
' controls, and Dispose releases them. The controls must exist before any other member of the form
' touches them.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormCustomConstructs
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The WithEvents fields let event handlers in this class attach through Handles clauses. Each
    ''' field stays Nothing until InitializeComponent assigns a control to it.
    ''' </summary>
    Friend WithEvents Symbol4TextLabel As Label
    Friend WithEvents Symbol5TextLabel As Label
    Friend WithEvents Symbol6TextLabel As Label
    Friend WithEvents Symbol5Text2 As Label
    Friend WithEvents Symbol5Text3 As Label
    Friend WithEvents Symbol5Text1 As Label
    Friend WithEvents Symbol7Text2 As Label
    Friend WithEvents Symbol7TextLabel As Label
    Friend WithEvents Symbol7Text3 As Label
    Friend WithEvents Symbol7Text1 As Label
    Friend WithEvents Symbol4Text2 As Label
    Friend WithEvents Symbol4Text3 As Label
    Friend WithEvents Symbol4Text1 As Label
    Friend WithEvents Symbol3Text2 As Label
    Friend WithEvents Symbol3Text3 As Label
    Friend WithEvents Symbol3Text1 As Label
    Friend WithEvents Symbol2Text2 As Label
    Friend WithEvents Symbol2Text3 As Label
    Friend WithEvents Symbol2Text1 As Label
    Friend WithEvents Symbol1Text2 As Label
    Friend WithEvents Symbol1Text3 As Label
    Friend WithEvents Symbol1Text1 As Label
    Friend WithEvents Symbol6Text2 As Label
    Friend WithEvents Symbol6Text3 As Label
    Friend WithEvents Symbol6Text1 As Label
    Friend WithEvents Symbol5Type As Label
    Friend WithEvents Symbol5TypeLabel As Label
    Friend WithEvents Symbol5Note As Label
    Friend WithEvents Symbol5NoteLabel As Label
    Friend WithEvents Symbol7Type As Label
    Friend WithEvents Symbol7TypeLabel As Label
    Friend WithEvents Symbol7Note As Label
    Friend WithEvents Symbol7NoteLabel As Label
    Friend WithEvents Symbol4Type As Label
    Friend WithEvents Symbol4TypeLabel As Label
    Friend WithEvents Symbol4Note As Label
    Friend WithEvents Symbol4NoteLabel As Label
    Friend WithEvents Symbol3Type As Label
    Friend WithEvents Symbol3TypeLabel As Label
    Friend WithEvents Symbol3Note As Label
    Friend WithEvents Symbol3NoteLabel As Label
    Friend WithEvents Symbol2Type As Label
    Friend WithEvents Symbol2TypeLabel As Label
    Friend WithEvents Symbol2Note As Label
    Friend WithEvents Symbol2NoteLabel As Label
    Friend WithEvents Symbol1Type As Label
    Friend WithEvents Symbol1Note As Label
    Friend WithEvents Symbol1TypeLabel As Label
    Friend WithEvents Symbol1NoteLabel As Label
    Friend WithEvents Symbol6Type As Label
    Friend WithEvents Symbol6TypeLabel As Label
    Friend WithEvents Symbol6Note As Label
    Friend WithEvents Symbol6NoteLabel As Label
    ''' <summary>
    ''' These are the two buttons that close the dialog. Being WithEvents, their Click handlers can
    ''' be wired with Handles.
    ''' </summary>
    Friend WithEvents WIZCANCELBUTTON As Button
    Friend WithEvents WIZOKBUTTON As Button
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel9 As Panel

    Private mLoaded As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, so that every control field holds a control before any
    ''' other member reads it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the components
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, and managed components
            ' are left alone. The components field can be Nothing when no container was ever
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
