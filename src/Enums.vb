''' <summary>
''' Lists seven font sizes plus NA, three selection kinds and five readiness stages.
''' </summary>
Public Enum FontSize

    One
    Two
    Three
    Four
    Five
    Six
    Seven
    NA

End Enum

Public Enum SelectionType

    Text
    Control
    None

End Enum

Public Enum ReadyState

    Uninitialized
    Loading
    Loaded
    Interactive
    Complete

End Enum
