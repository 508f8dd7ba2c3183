''' <summary>
''' A form that keeps non-visual layout (such as splitter positions) with its saved window
''' position.
''' </summary>
Friend Interface IWindowInfo
    Property WindowInfo() As String
End Interface
