Imports System.IO

''' <summary>
''' Functions shared by the screens: the base path and its files, the format checks of the XML
''' files, the customer information and small string helpers.
''' </summary>
Public Class WelratorFunc

    ''' <summary>
    ''' Folder of the program's data files (style XML, mail XML, recent list, template) under the
    ''' user's application-data folder, created when missing. String.Empty when it can't be had.
    ''' </summary>
    Public Shared Function GetBasePath() As String
        Try
            Dim AppData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If AppData = String.Empty Then
                Return String.Empty
            End If

            Dim BasePath As String = Path.Combine(AppData, "ATENAKUN")
            If Not Directory.Exists(BasePath) Then
                Directory.CreateDirectory(BasePath)
            End If
            Return BasePath

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Copies each file that ships with the program into the base path when the base path lacks
    ''' it, so the user's own edits stay. False when a shipped file can't be found or copied.
    ''' </summary>
    Public Shared Function SystemIniCopy() As Boolean
        Dim BasePath As String = GetBasePath()
        If BasePath = String.Empty Then
            Return False
        End If

        Try
            For Each FileN As String In New String() {WelratorConst.AtenaStyleXml, WelratorConst.AddressBook}
                If Not File.Exists(Path.Combine(BasePath, FileN)) Then
                    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileN), Path.Combine(BasePath, FileN))
                End If
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the table exists and has every column that the readers of that file use. A
    ''' style file may lack Item9: its readers add the column themselves.
    ''' </summary>
    Public Shared Function XmlCheck(ByVal Dt As DataTable, ByVal XmlName As String) As Boolean
        If Dt Is Nothing Then
            Return False
        End If

        Dim Cols As String()
        Select Case XmlName
            Case WelratorConst.AtenaStyleXml
                Cols = New String() {"No", "Name", "Item0", "Item1", "Item2", "Item3", "Item4", "Item5", "Item6", "Item7", "Item8"}
            Case WelratorConst.MailStyleXml
                Cols = New String() {"MailServer", "PortNo", "MailAddress", "Attestation", "Account", "Password"}
            Case WelratorConst.CustomerXml
                Cols = New String() {"CustomerCode", "CustomerName", "LicenceCount", "UsedLimit"}
            Case Else
                Return False
        End Select

        For Each Col As String In Cols
            If Not Dt.Columns.Contains(Col) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The mail password as the mail settings file keeps it: encrypted for the current user
    ''' (DPAPI), in Base64.
    ''' </summary>
    Public Shared Function ProtectPassword(ByVal Password As String) As String
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(Password), _
                                      Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' The mail password from the mail settings file. A file written before the password was
    ''' encrypted holds it as plain text, which is returned as it is.
    ''' </summary>
    Public Shared Function UnprotectPassword(ByVal Stored As String) As String
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(Stored), _
                                           Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return Stored
        End Try
    End Function

    ''' <summary>
    ''' 0 when the file is free to be written or does not exist yet, 1 when another process holds
    ''' it.
    ''' </summary>
    Public Shared Function OpenCheck(ByVal FilePath As String) As Integer
        If Not File.Exists(FilePath) Then
            Return 0
        End If

        Try
            Using Fs As New FileStream(FilePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
            Return 0

        Catch ex As IOException
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Reads the customer file in the base path. False when it is missing or unreadable, or when
    ''' WelratorLicense.CodeCheck does not accept its code; the arguments are then left as they
    ''' were.
    ''' </summary>
    Public Shared Function GetCustomerInfo(ByRef CustomerCode As String, ByRef CustomerName As String, _
                                           ByRef LicenceCount As Integer, ByRef UsedLimit As String) As Boolean
        Try
            Dim BasePath As String = GetBasePath()
            If BasePath = String.Empty Then
                Return False
            End If

            Dim FileN As String = Path.Combine(BasePath, WelratorConst.CustomerXml)
            If Not File.Exists(FileN) Then
                Return False
            End If

            Dim Ds As New DataSet
            Ds.ReadXml(FileN)
            Dim Dt As DataTable = Ds.Tables("Style_Sheet")
            If Not XmlCheck(Dt, WelratorConst.CustomerXml) OrElse Dt.Rows.Count = 0 Then
                Return False
            End If

            If WelratorLicense.CodeCheck(Dt.Rows(0).Item("CustomerCode").ToString) = 0 Then
                Return False
            End If

            CustomerCode = Dt.Rows(0).Item("CustomerCode").ToString
            CustomerName = Dt.Rows(0).Item("CustomerName").ToString
            Integer.TryParse(Dt.Rows(0).Item("LicenceCount").ToString, LicenceCount)
            UsedLimit = Dt.Rows(0).Item("UsedLimit").ToString
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only for a non-empty string of the digits 0 to 9.
    ''' </summary>
    Public Shared Function IsNumeric(ByVal Str As String) As Boolean
        If String.IsNullOrEmpty(Str) Then
            Return False
        End If

        For Each C As Char In Str
            If C < "0"c OrElse C > "9"c Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Excel column letters to their number (A=1, Z=26, AA=27), either case. 0 for an empty
    ''' string and -1 for anything that is not letters, digits included.
    ''' </summary>
    Public Shared Function ColAlpToNum(ByVal Alp As String) As Integer
        Dim Num As Integer = 0
        For Each C As Char In Alp.ToUpper
            If C < "A"c OrElse C > "Z"c Then
                Return -1
            End If
            Num = Num * 26 + (AscW(C) - AscW("A"c) + 1)
        Next
        Return Num
    End Function

    ''' <summary>
    ''' A column number to its Excel letters (1=A, 27=AA).
    ''' </summary>
    Public Shared Function ColNumToAlp(ByVal Num As Integer) As String
        Dim Alp As String = String.Empty
        Do While Num > 0
            Num -= 1
            Alp = ChrW(AscW("A"c) + Num Mod 26) & Alp
            Num \= 26
        Loop
        Return Alp
    End Function

    Public Shared Function Left(ByVal Str As String, ByVal Length As Integer) As String
        Return Microsoft.VisualBasic.Strings.Left(Str, Length)
    End Function

    Public Shared Function Mid(ByVal Str As String, ByVal Start As Integer, ByVal Length As Integer) As String
        Return Microsoft.VisualBasic.Strings.Mid(Str, Start, Length)
    End Function

    Public Shared Function Right(ByVal Str As String, ByVal Length As Integer) As String
        Return Microsoft.VisualBasic.Strings.Right(Str, Length)
    End Function

End Class
