' Stand-in for the editor component: the option, state and drawing enums of the editor.
Namespace QWhale.Editor

    <Flags()> Public Enum GutterOptions
        None = 0
        PaintLineNumbers = 1
        ShowNumbers = 1
        ShowMargin = 2
        ShowGutter = 4
    End Enum

    <Flags()> Public Enum PrintOptions
        None = 0
        ScaleForA4Paper = 1
        HardClip = 2
        OutputPageHeader = 4
        OutputPageFooter = 8
        OutputSelectedOnly = 16
        OutputSyntaxColoring = 32
        OutputLineNumbers = 64
        AdoptScreenColors = 128
        All = 255
    End Enum

    <Flags()> Public Enum ScrollingOptions
        None = 0
        DragDrop = 1
        Auto = 2
    End Enum

    <Flags()> Public Enum BracesOptions
        None = 0
        HighLight = 1
    End Enum

    <Flags()> Public Enum SelectionOptions
        None = 0
        ViewSelection = 1
    End Enum

    <Flags()> Public Enum NavigateOptions
        None = 0
        Reverse = 1
    End Enum

    <Flags()> Public Enum CodeCompletionFlags
        None = 0
        ShowParameterTip = 1
    End Enum

    <Flags()> Public Enum LineStyleOptions
        None = 0
        BeyondEol = 1
    End Enum

    ''' <summary>What changed in a text source; raised through SyntaxEdit.SourceStateChanged.</summary>
    <Flags()> Public Enum NotifyState As Integer
        None = 0
        TextChanged = 1
        ModifiedChanged = 2
        UndoChanged = 4
        PositionChanged = 8
        BookMarkChanged = 16
    End Enum

    <Flags()> Public Enum SearchOptions
        None = 0
        MatchCase = 1
        MatchWholeWord = 2
        SearchHiddenText = 4
        SearchUp = 8
        RegularExpression = 16
        EntireScope = 32
        SelectionOnly = 64
        FindTextAtCursor = 128
        PromptOnReplace = 256
        DontSave = 512
        ContinueSearch = 1024
        DontReplace = 2048
    End Enum

    Public Enum DrawStage
        Before = 0
    End Enum

    <Flags()> Public Enum DrawState
        None = 0
        Text = 1
        Gutter = 2
    End Enum

End Namespace
