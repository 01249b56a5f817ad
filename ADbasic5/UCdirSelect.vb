' A user control that shows a directory path in a label and lets the user change it with a folder
' dialog. Setting DirType changes the caption and resets the label to that type's default path, so
' assigning DirType after Directory overwrites the chosen directory.
Imports System.ComponentModel
Public Class UCdirSelect

    Public Enum type
        BTL
        Include
        Library
    End Enum

    Dim pDirType As type

    Public Property DirType() As type
        Get
            Return pDirType
        End Get
        Set(ByVal value As type)
            pDirType = value
            lblText.Text = value.ToString() & "-Directory:"
            Select Case value
                Case type.BTL
                    lbldir.Text = "C:\ADwin\"
                Case type.Include
                    lbldir.Text = "C:\ADwin\ADbasic\Inc\"
                Case type.Library
                    lbldir.Text = "C:\ADwin\ADbasic\Lib\"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and not written into designer code, so the value comes only
    ''' from DirType's default or from code at run time.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Directory() As String
        Get
            Return lbldir.Text
        End Get
        Set(ByVal value As String)
            lbldir.Text = value
        End Set
    End Property


    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button.Click
        Dim FolderBrowser1 As New System.Windows.Forms.FolderBrowserDialog
        FolderBrowser1.ShowNewFolderButton = False
        FolderBrowser1.Description = "Please select the default " & pDirType.ToString() & " Directory"
        FolderBrowser1.SelectedPath = lbldir.Text

        If FolderBrowser1.ShowDialog(My.Forms.FHauptform.oberstes_Fenster()) = Windows.Forms.DialogResult.OK Then
            lbldir.Text = FolderBrowser1.SelectedPath
            ' A trailing backslash is added so a browsed path ends with "\" like the defaults;
            ' pressing Cancel leaves the label unchanged.
            If Not lbldir.Text.EndsWith("\") Then
                lbldir.Text &= "\"
            End If
        End If
        FolderBrowser1.Dispose()
    End Sub
End Class
