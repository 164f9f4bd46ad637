''' <summary>
''' Constants shared by the screens: file names in the base path, the version and the mail
''' tokens.
''' </summary>
Public Class WelratorConst

    ''' <summary>様式設定ファイル（取込・出力の項目対応）</summary>
    Public Const AtenaStyleXml As String = "AtenaStyle.xml"
    ''' <summary>メールサーバー設定ファイル</summary>
    Public Const MailStyleXml As String = "MailStyle.xml"
    ''' <summary>顧客情報ファイル</summary>
    Public Const CustomerXml As String = "Customer.xml"
    ''' <summary>自動保存ファイル（前回終了時の宛名一覧）</summary>
    Public Const AtenaRecent As String = "AtenaRecent.csv"
    ''' <summary>住所録のひな形（Excel 97-2003 ブック）</summary>
    Public Const AddressBook As String = "AddressBook.xls"
    ''' <summary>住所録の既定の保存ファイル名</summary>
    Public Const DefaultAddressBookName As String = "住所録.xls"

    Public Const Version As String = "Ver 1.0"

    ''' <summary>
    ''' ExchangeElement.Replace(ExchangeCharacter, 項目名) gives the token that SendMail inserts
    ''' and replaces, for example 【住所１】.
    ''' </summary>
    Public Const ExchangeCharacter As String = "※"
    Public Const ExchangeElement As String = "【※】"

    ''' <summary>
    ''' Layout of the address book template sheet. Column constants are Excel column letters.
    ''' </summary>
    Public Class ExcelSheet
        Public Const L_SHEET01 As String = "住所録"
        ''' <summary>ひな形の明細行（最初のデータ行）</summary>
        Public Const L_S01_MEISAIP As Integer = 2
        ''' <summary>取込で読む最終行</summary>
        Public Const L_S01_MEISAIS As Integer = 65536

        Public Const L_S01_NO As String = "A"
        Public Const L_S01_YUBIN As String = "B"
        Public Const L_S01_ADDR1 As String = "C"
        Public Const L_S01_ADDR2 As String = "D"
        Public Const L_S01_ADDR3 As String = "E"
        Public Const L_S01_ATENA1 As String = "F"
        Public Const L_S01_ATENA2 As String = "G"
        Public Const L_S01_ATENA3 As String = "H"
        Public Const L_S01_BIKOU As String = "I"
        Public Const L_S01_MAIL As String = "J"
    End Class

End Class
