''' <summary>
''' Event data holding one TextRunEventType, fixed in the constructor and exposed read-only through
''' TheEvent, so handlers can tell which kind of event was raised.
''' </summary>
Public Class TextRunEventArgs
    Inherits EventArgs

    Private lTheEventType As TextRunEventType


    Public Sub New(ByVal TheEventType As TextRunEventType)
        lTheEventType = TheEventType
    End Sub



    Public ReadOnly Property TheEvent() As TextRunEventType
        Get
            Return lTheEventType
        End Get
    End Property

    ''' <summary>
    ''' Members are numbered from 1, so the default value 0 matches no member.
    ''' </summary>
    Public Enum TextRunEventType
        TextChange = 1
        PropertyChange = 2
        RunStarted = 3
        RunClosed = 4
        cursorChange = 5
        ShowPreviewChange = 6
    End Enum
End Class
