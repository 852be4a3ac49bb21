' Plain stand-in for the docking-pane, command-bar and skin control suite: no drawing, state only.
Namespace XtremeSkinFramework
    Public Enum XTPColorManagerColor
        COLOR_3DFACE
        COLOR_BACKGROUND
        COLOR_HIGHLIGHT
        COLOR_HIGHLIGHTTEXT
        COLOR_WINDOW
        COLOR_WINDOWFRAME
        COLOR_WINDOWTEXT
        COLOR_MENUTEXT
        COLOR_GRAYTEXT
        COLOR_APPWORKSPACE
    End Enum
End Namespace

Namespace AxXtremeSkinFramework
    Public Class AxSkinFramework
        Inherits System.ComponentModel.Component

        ''' <summary>Draws nothing: windows keep their own look.</summary>
        Public Sub ApplyWindow(ByVal hWnd As Integer)
        End Sub

        ''' <summary>The system colour of the colour index.</summary>
        Public Function GetColor(ByVal c As XtremeSkinFramework.XTPColorManagerColor) As Color
            Select Case c
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_BACKGROUND : Return SystemColors.Desktop
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_HIGHLIGHT : Return SystemColors.Highlight
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_HIGHLIGHTTEXT : Return SystemColors.HighlightText
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_WINDOW : Return SystemColors.Window
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_WINDOWFRAME : Return SystemColors.WindowFrame
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_WINDOWTEXT : Return SystemColors.WindowText
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_MENUTEXT : Return SystemColors.MenuText
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_GRAYTEXT : Return SystemColors.GrayText
                Case XtremeSkinFramework.XTPColorManagerColor.COLOR_APPWORKSPACE : Return SystemColors.AppWorkspace
                Case Else : Return SystemColors.Control
            End Select
        End Function
    End Class
End Namespace

Namespace AxXtremeCommandBars
    ''' <summary>The main window's menu strip; owner of the program's dialogs.</summary>
    Public Class AxCommandBars
        Inherits MenuStrip

        Public Function GetDispatch() As Object
            Return Me
        End Function
    End Class

    Public Class AxImageManager
        Inherits System.ComponentModel.Component

        Public Icons As Object = New XtremeDockingPane.ImageManagerIcons
    End Class
End Namespace

Namespace XtremeDockingPane
    Public Enum DockingDirection
        xtpPaneDockLeft
        xtpPaneDockRight
        xtpPaneDockBottom
    End Enum

    Public Enum XTPScaleMode
        xtpPaneScalePercent
    End Enum

    Public Enum VisualTheme
        xtpThemeOffice2007
    End Enum

    Public Class ImageManagerIcons
    End Class

    Public Class DockingPaneOptions
        Public ShowDockingContextStickers, ThemedFloatingFrames, LunaColors, AlphaDockingContext As Boolean
        Public FloatingFrameCaption As String = ""
    End Class

    Public Class PaneSize
        ''' <summary>
        ''' Empty here, so the size is not kept; in the real docking control the minimum track size
        ''' limits how small a user can drag the pane.
        ''' </summary>
        Public Sub SetSize(ByVal width As Integer, ByVal height As Integer)
        End Sub
    End Class

    ''' <summary>A pane's state: closed, hidden (Hide), selected, attached to another pane.</summary>
    Public Class Pane
        Public Id, IconId As Integer
        Public Title As String = ""
        Public Hidden As Boolean
        Public ReadOnly MinTrackSize As New PaneSize
        Friend mClosed, mSelected As Boolean
        Friend mAttachedTo As Pane

        Public ReadOnly Property Closed As Boolean
            Get
                Return mClosed
            End Get
        End Property

        Public Sub AttachTo(ByVal p As Pane)
            mAttachedTo = p
        End Sub

        Public Sub Close()
            mClosed = True
        End Sub

        Public Sub [Select]()
            mSelected = True
        End Sub

        Public Sub Hide()
            Hidden = True
        End Sub
    End Class
End Namespace

Namespace AxXtremeDockingPane
    ''' <summary>Keeps the panes it created; the state string round-trips their states.</summary>
    Public Class AxDockingPane
        Inherits System.ComponentModel.Component
        Private mPanes As New List(Of XtremeDockingPane.Pane)
        Public ScaleMode As XtremeDockingPane.XTPScaleMode
        Public ReadOnly Options As New XtremeDockingPane.DockingPaneOptions
        Public Icons As XtremeDockingPane.ImageManagerIcons
        Public VisualTheme As XtremeDockingPane.VisualTheme

        Public Function FindPane(ByVal id As Integer) As XtremeDockingPane.Pane
            Return mPanes.FirstOrDefault(Function(p) p.Id = id)
        End Function

        ''' <summary>
        ''' Width, height, direction and neighbour are ignored here, and the pane is only recorded
        ''' under its id; the real docking control docks and sizes the new pane by them. A repeated
        ''' id adds a second pane, and FindPane returns the first one.
        ''' </summary>
        Public Function CreatePane(ByVal id As Integer, ByVal width As Integer, ByVal height As Integer, ByVal direction As XtremeDockingPane.DockingDirection, ByVal neighbour As Object) As XtremeDockingPane.Pane
            mPanes.Add(New XtremeDockingPane.Pane With {.Id = id})
            Return mPanes.Last
        End Function

        Public Sub SetMDIClient(ByVal hWnd As Integer)
        End Sub

        Public Sub SetCommandBars(ByVal commandBars As Object)
        End Sub

        Public Sub DestroyAll()
            mPanes.Clear()
        End Sub

        ''' <summary>"id,closed,hidden,selected,attachedToId" per pane, joined by ";".</summary>
        Public Function SaveStateToString() As String
            Return String.Join(";", mPanes.Select(Function(p) String.Join(",", p.Id, p.mClosed, p.Hidden, p.mSelected, If(p.mAttachedTo Is Nothing, 0, p.mAttachedTo.Id))))
        End Function

        Public Sub LoadStateFromString(ByVal state As String)
            For Each lEntry As String In state.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim l() As String = lEntry.Split(","c)
                Dim p As XtremeDockingPane.Pane = FindPane(CInt(l(0)))
                If p IsNot Nothing Then
                    p.mClosed = CBool(l(1))
                    p.Hidden = CBool(l(2))
                    p.mSelected = CBool(l(3))
                    p.mAttachedTo = FindPane(CInt(l(4)))
                End If
            Next
        End Sub
    End Class
End Namespace
