' Wraps one user command so that any number of menu entries and toolbar buttons share its text,
' tooltip, shortcut display, image, enabled state and checked state. The constructor stores the
' initial state and subscribes the handler to doAction. Each ADD overload copies that state onto a
' new item and routes the item's Click to doAction_Click, which raises doAction only when the
' action is enabled and the shared AusfuehrungVerweigern flag is off. Later changes through
' Enabled, Checked or Neue_Einstellungen are pushed to every registered item. The shared ImageList
' must be assigned before an item with a non-negative image number is added.
Imports System.Windows.Forms

Public Class ClassAction
   Private MenuListe As New List(Of System.Windows.Forms.ToolStripMenuItem)
   Private ButtonListe As New List(Of System.Windows.Forms.ToolStripButton)
   ''' <summary>
   ''' Shared by all actions, and the image numbers of every action index into it.
   ''' </summary>
   Public Shared ImageList As System.Windows.Forms.ImageList
   ''' <summary>
   ''' When True, clicks and Execute calls on all actions are ignored, whatever each action's
   ''' Enabled state is.
   ''' </summary>
   Public Shared AusfuehrungVerweigern As Boolean = False

   Private _Enabled As Boolean
   Private _Checked As Boolean = False
   Private _TooltipText As String
   Private _ShortCutText As String
   Private _Text As String
   Private _imageNr As Integer
   Public Daten As Object
   Public Event doAction As doActionEventHandler

   Public Property Enabled() As Boolean
      Get
         Return _Enabled
      End Get
      Set(ByVal value As Boolean)
         ' Items are updated only when the value actually changes, so setting the same value again
         ' does not touch them.
         If _Enabled <> value Then
            _Enabled = value

            Dim Menu As System.Windows.Forms.ToolStripMenuItem
            For Each Menu In MenuListe
               Menu.Enabled = _Enabled
            Next Menu

            Dim Button As System.Windows.Forms.ToolStripButton
            For Each Button In ButtonListe
               Button.Enabled = _Enabled
            Next Button
         End If
      End Set
   End Property

   Public Property Checked() As Boolean
      Get
         Return _Checked
      End Get
      Set(ByVal value As Boolean)
         ' The same change guard as Enabled applies here, and both menu entries and buttons show
         ' the checked state.
         If _Checked <> value Then
            _Checked = value

            Dim Menu As System.Windows.Forms.ToolStripMenuItem
            For Each Menu In MenuListe
               Menu.Checked = _Checked
            Next Menu

            Dim Button As System.Windows.Forms.ToolStripButton
            For Each Button In ButtonListe
               Button.Checked = _Checked
            Next Button
         End If
      End Set
   End Property


   ''' <summary>
   ''' Each of the three values is compared with the stored one, and the items are rewritten only if
   ''' at least one differs. The shortcut text is not a parameter, so it is reapplied unchanged. A
   ''' negative image number clears the image here, whereas ADD leaves an item's existing image in
   ''' place in that case.
   ''' </summary>
   Public Sub Neue_Einstellungen(ByVal Text As String, ByVal TooltipText As String, ByVal ImageNr As Integer)
      Dim Aendern As Boolean = False
      If _Text <> Text Then
         _Text = Text
         Aendern = True
      End If

      If _TooltipText <> TooltipText Then
         _TooltipText = TooltipText
         Aendern = True
      End If


      If _imageNr <> ImageNr Then
         _imageNr = ImageNr
         Aendern = True
      End If

      Dim Menu As System.Windows.Forms.ToolStripMenuItem
      Dim Button As System.Windows.Forms.ToolStripButton
      If Aendern = True Then
         For Each Menu In MenuListe
            Menu.Text = _Text
            Menu.ShortcutKeyDisplayString = _ShortCutText
            If _imageNr >= 0 Then
               Menu.Image = ImageList.Images.Item(_imageNr)
            Else
               Menu.Image = Nothing
            End If
         Next Menu

         For Each Button In ButtonListe
            Button.Text = _Text
            If _ShortCutText.Trim() <> "" Then
               ' For example, the tooltip Save with the shortcut Ctrl+S gives Save, then a
               ' carriage return, then Ctrl+S, shown on two lines.
               Button.ToolTipText = _TooltipText & ControlChars.Cr & _ShortCutText
            Else
               Button.ToolTipText = _TooltipText
            End If
            If _imageNr >= 0 Then
               Button.Image = ImageList.Images.Item(_imageNr)
            Else
               Button.Image = Nothing
            End If
         Next Button
      End If
   End Sub

   ''' <summary>
   ''' Handler is the only subscriber attached here. Checked always starts False because it is not a
   ''' parameter.
   ''' </summary>
   Public Sub New(ByVal Text As String, ByVal TooltipText As String, ByVal ShortCutText As String, ByVal Enabled As Boolean, ByVal ImageNr As Integer, ByVal Handler As doActionEventHandler, Optional ByVal Daten As Object = Nothing)
      _Text = Text
      _TooltipText = TooltipText
      _ShortCutText = ShortCutText
      _Enabled = Enabled
      _imageNr = ImageNr
      Me.Daten = Daten
      AddHandler doAction, Handler
   End Sub

   Public Sub ADD(ByVal MenuItem As System.Windows.Forms.ToolStripMenuItem)
      MenuListe.Add(MenuItem)
      MenuItem.Text = _Text
      MenuItem.ShortcutKeyDisplayString = _ShortCutText
      MenuItem.Enabled = _Enabled
      MenuItem.Checked = _Checked
      If _imageNr >= 0 Then
         MenuItem.Image = ImageList.Images.Item(_imageNr)
      End If
      ' Several items may route to the same handler, so a menu entry and a button for one action
      ' both raise the same event.
      AddHandler MenuItem.Click, AddressOf doAction_Click
   End Sub

   Public Sub ADD(ByVal Button As System.Windows.Forms.ToolStripButton)
      ButtonListe.Add(Button)
      Button.Text = _Text
      If _ShortCutText.Trim() <> "" Then
         Button.ToolTipText = _TooltipText & ControlChars.Cr & _ShortCutText
      Else
         Button.ToolTipText = _TooltipText
      End If
      Button.Enabled = _Enabled
      Button.Checked = _Checked
      If _imageNr >= 0 Then
         Button.Image = ImageList.Images.Item(_imageNr)
      End If
      AddHandler Button.Click, AddressOf doAction_Click
   End Sub

   ''' <summary>
   ''' The sender argument is ignored. The event always reports this action as sender, so a handler
   ''' can reach Daten through it.
   ''' </summary>
   Public Sub doAction_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      If AusfuehrungVerweigern = True Then Return
      If _Enabled = True Then
         RaiseEvent doAction(Me, e)
      End If
   End Sub

   ''' <summary>
   ''' Runs the same checks as a click, so it does nothing when the action is disabled or
   ''' AusfuehrungVerweigern is set.
   ''' </summary>
   Public Sub Execute()
      doAction_Click(Me, New System.EventArgs)
   End Sub

   Public Delegate Function ActionFunction(ByVal sender As System.Object, ByVal e As System.EventArgs) As Boolean
   Public Delegate Sub doActionEventHandler(ByVal sender As ClassAction, ByVal e As System.EventArgs)
End Class
