' Installs and removes NOME support files. At load, a hidden Word instance supplies the path
' separator and Word's startup folder, and the Windows system directory is read through the API.
' One button copies nome.dll from the program's folder into the system directory, another copies
' seven document and template files into Word's startup folder, and a third deletes all eight
' files. Each action continues past a failed copy or delete, shows the system error text for it,
' and ends with one summary message. All handlers use the fields filled at load, so load must run
' first.
Option Strict Off
Option Explicit On

Public Class frmNome
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Taken from Word at load and used to join every folder and file name.
    ''' </summary>
    Private pathSeparator As String
    Private systemDir As String
    ''' <summary>
    ''' Word's startup folder: where the documents and template are copied to and deleted from.
    ''' </summary>
    Private modelDir As String
    Private listFiles() As String
    ''' <summary>
    ''' Flag telling FormatMessage to look the code up in the system message table.
    ''' </summary>
    Const FORMAT_MESSAGE_FROM_SYSTEM = &H1000
#Region "Declare API functions"
    ''' <summary>
    ''' Each of these returns zero on failure, and a VB Declare records the last error so
    ''' Err.LastDllError holds the code afterwards.
    ''' </summary>
    Private Declare Function DeleteFile Lib "kernel32" Alias "DeleteFileA" (ByVal lpFileName As String) As Integer
    Private Declare Function CopyFile Lib "kernel32" Alias "CopyFileA" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetLastError Lib "kernel32" Alias "GetLastError" () As Integer
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As Integer, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer
#End Region
    Private Sub BtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdate.Click
        Dim result As Integer
        Dim filesource As String
        Dim filedestination As String
        ' Starts at 1 and drops to 0 on any failure, which selects the summary message.
        result = 1
        lbDir.Text = systemDir
        filesource = Application.StartupPath + pathSeparator + "nome.dll"
        filedestination = systemDir + pathSeparator + "nome.dll"
        ' A third argument of 0 lets CopyFile overwrite an existing nome.dll.
        If CopyFile(filesource, filedestination, 0) = 0 Then
            MsgBox("Copying from " + filesource + " to " + vbCrLf + filedestination + vbCrLf + ApiErrorText(Err.LastDllError))
            result = 0
        End If
        If result = 0 Then
            MsgBox("There are some errors to install nome.dll")
        Else
            MsgBox("You have successfully installed the nome.dll")
        End If
    End Sub
    Private Sub frmNome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myword As New Word.Application
        Dim myPath As String
        Dim pathLen As Integer
        ' The buffer is filled with null characters, and GetSystemDirectory returns the path
        ' length, so a return of 19 keeps only the first 19 characters.
        myPath = New String(Chr(0), 1000)
        myword.Visible = False
        pathSeparator = myword.PathSeparator
        pathLen = GetSystemDirectory(myPath, 255)
        systemDir = Strings.Left(myPath, pathLen)

        modelDir = myword.Options.DefaultFilePath(Word.WdDefaultFilePath.wdStartupPath)
        ' Word is closed once both values are read, so no hidden instance stays running.
        myword.Quit()

        lbInstallDir.Text = Application.StartupPath
        ' Seven names fill indexes 0 to 6, the range both loops walk, and index 7 is left unset.
        ReDim listFiles(7)
        listFiles(0) = "inclusions-fr.doc"
        listFiles(1) = "exclusions-fr.doc"
        listFiles(2) = "titles-fr.doc"
        listFiles(3) = "NOME_CYTAVAN.dot"
        listFiles(4) = "inclusions-en.doc"
        listFiles(5) = "exclusions-en.doc"
        listFiles(6) = "titles-en.doc"
    End Sub
    ''' <summary>
    ''' FormatMessage returns the number of characters written, so a return of 30 keeps the first 30
    ''' characters of the 1024-space buffer, while 0 means no text was found and gives the fallback
    ''' message.
    ''' </summary>
    Private Function ApiErrorText(ByVal ErrNum As Integer) As String
        Dim s As String
        Dim Retval As Integer

        s = Space(1024)
        Retval = _
            FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, ErrNum, 0, _
            s, Len(s), 0)

        If Retval Then
            ApiErrorText = Strings.Left(s, Retval)
        Else
            ApiErrorText = "Error (" & ErrNum & ") not defined."
        End If
    End Function

    Private Sub BtnUninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUninstall.Click
        Dim fileName As String
        Dim list As Integer
        Dim result As Integer
        result = 1

        ' Every listed file is tried even after a failure, so one missing file does not stop the
        ' others from being removed.
        For list = 0 To 6
            fileName = modelDir + pathSeparator + listFiles(list)
            If DeleteFile(fileName) = 0 Then
                MsgBox("Deleting " + modelDir + pathSeparator + listFiles(list) + vbCrLf + ApiErrorText(Err.LastDllError))
                result = 0
            End If
        Next
        ' nome.dll is removed from the system directory after the Word files, with the same
        ' failure handling.
        fileName = systemDir + pathSeparator + "nome.dll"
        If DeleteFile(fileName) = 0 Then
            MsgBox("Deleting " + systemDir + pathSeparator + "nome.dll" + vbCrLf + ApiErrorText(Err.LastDllError))
            result = 0
        End If
        If result = 0 Then
            MsgBox("There are some errors when uninstall NOME program.")
        Else
            MsgBox("You have successfully uninstalled the NOME program.")
        End If
    End Sub

    Private Sub btnUpdateMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateMacros.Click
        Dim list As Integer
        Dim filesource As String
        Dim filedestination As String
        Dim FromDir As String
        Dim result As Integer
        result = 1
        lbDir.Text = modelDir
        FromDir = Application.StartupPath + pathSeparator
        ' Copies each file from the program folder into Word's startup folder, overwriting
        ' existing copies.
        For list = 0 To 6
            filesource = FromDir + listFiles(list)
            filedestination = modelDir + pathSeparator + listFiles(list)
            If CopyFile(filesource, filedestination, 0) = 0 Then
                MsgBox("Copying from " + FromDir + listFiles(list) + " to " + vbCrLf + modelDir + pathSeparator + listFiles(list) + vbCrLf + ApiErrorText(Err.LastDllError))
                result = 0
            End If
        Next

        If result = 0 Then
            MsgBox("NOME program has not installed properly.")
        Else
            MsgBox("You have successfully installed the NOME program.")
        End If
    End Sub
End Class
