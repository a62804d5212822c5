''' <summary>
''' Callback contract through which an implementer receives and handles one GUI event value.
''' </summary>
Public Interface IUserControlEditCB
    Sub HandleUCEvent(TheEvent As GUIUtil.GuiEventEnum)
End Interface
