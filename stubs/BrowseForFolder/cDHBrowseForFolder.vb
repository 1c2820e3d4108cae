' Stands in for cDHBrowseForFolder (wrapper of the shell's folder picker): asks for a folder with a FolderBrowserDialog.
Public Class cDHBrowseForFolder
    Public Enum BROWSE_TYPE
        BrowseForFolders
    End Enum
    Public Enum FOLDER_TYPE
        CSIDL_DESKTOP
    End Enum
    Public StartDir As String
    Public UseNewUI As Boolean
    Public EditBox As Boolean

    ' The chosen folder, "" on cancel; the picker starts at StartDir under the desktop, UseNewUI offers "new folder"
    Public Function BrowseForFolder(ByVal hwnd As Integer, ByVal title As String, ByVal browseType As BROWSE_TYPE, ByVal rootFolder As FOLDER_TYPE) As String
        Using dlg As New FolderBrowserDialog
            dlg.Description = title
            dlg.SelectedPath = StartDir
            dlg.ShowNewFolderButton = UseNewUI
            If dlg.ShowDialog(Control.FromHandle(New IntPtr(hwnd))) = DialogResult.OK Then Return dlg.SelectedPath
        End Using
        Return ""
    End Function
End Class
