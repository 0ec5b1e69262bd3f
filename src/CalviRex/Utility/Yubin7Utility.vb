' Checks once whether the native address-dictionary library and its dictionary file are installed,
' declares entry points into that library, and builds postal-code and address lookups on top of
' them. The search entry points use a first-then-continue protocol: each loop here makes its first
' call with flag 1, then 0, and stops when the return value leaves the range it tests.
' CheckZipAddress checks a code against an address in three stages: by JIS code from plain
' records, by JIS code from company-name records, and by a prefix taken from GetAddress.
' SearchAddress merges results from zip, address and company-name searches into one sorted list of
' WkEntityAddress. Callers must open the dictionaries before any search; nothing in this class
' opens or closes them.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Norroto.West.Core.Utility
Imports CalviRex.Entity

Namespace CalviRex.Utility
''' <summary>
''' Every member is Shared, and the only managed state is the flag computed by the shared
''' constructor. All other state between search calls is held by the native library.
''' </summary>
Public Class Yubin7Utility

    ''' <summary>
    ''' File name looked for in each candidate folder. The DllImport declarations load the library
    ''' by the name "advzip", and this constant is used only by the existence check.
    ''' </summary>
    Private Const AdvZipDll As String = "AdvZip.dll"
    ''' <summary>
    ''' The dictionary file must sit in the same folder as the library for that folder to count as
    ''' installed.
    ''' </summary>
    Private Const AdvZipDic As String = "AdvZip.dic"

    ''' <summary>
    ''' Set once by the shared constructor and never recomputed, so files installed or removed later
    ''' are not seen until the process restarts.
    ''' </summary>
    Private Shared vExistDll As Boolean
    ''' <summary>
    ''' Runs once, before the class is first used, and probes two folders: the application startup
    ''' folder and the Windows system folder.
    ''' </summary>
    Shared Sub New()
        Dim runPath As String
        Dim sysPath As String
        ' Application.StartupPath comes from Windows Forms, so this class needs that assembly at
        ' run time even when it is used outside a form.
        runPath = System.Windows.Forms.Application.StartupPath
        ' The system folder is a second candidate location for the library and dictionary pair.
        sysPath = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' Or is not short-circuit, so both folders are always probed. The result is True when
        ' either folder holds both files. For example, with the library only in the startup folder
        ' and the dictionary only in the system folder, each IsExistDll call returns False and the
        ' flag stays False.
        vExistDll = Yubin7Utility.IsExistDll(runPath) Or Yubin7Utility.IsExistDll(sysPath)
    End Sub
    ''' <summary>
    ''' Returns the cached probe result. Callers can test it before calling any entry point, so a
    ''' missing library is caught before the native call fails.
    ''' </summary>
    Public Shared ReadOnly Property ExistDll As Boolean
        Get
            Return vExistDll
        End Get
    End Property
    ''' <summary>
    ''' Returns True only when both the library and the dictionary file exist directly in the given
    ''' folder.
    ''' </summary>
    Private Shared Function IsExistDll(ByVal path As String) As Boolean

        Dim rtn As Boolean
        ' The path is joined with a literal backslash. And is not short-circuit, so both
        ' File.Exists calls always run.
        rtn = (System.IO.File.Exists(path & "\" & AdvZipDll) And System.IO.File.Exists(path & "\" & AdvZipDic))

        ' A folder that does not exist makes both File.Exists calls return False, so the result is
        ' False, not an exception.
        Return rtn

    End Function

#Region "＜エントリーポイント＞"

    ' --------------------------------------------------------------------------------
    ' - 関数 ： AdvZipOpen()
    ' - 機能 ： AdvZip.dic を読み込む
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 0:成功  1:辞書未登録  2:Dicファイルがみつからない
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function AdvZipOpen() As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： AdvZipClose()
    ' - 機能 ： AdvZip.Dic をクローズする。
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 0:成功しない場合、なんらかの原因で AdvZipOpen() していない場合。
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function AdvZipClose() As Integer
    End Function


    ' --------------------------------------------------------------------------------
    ' - 関数 ： AdvCmpOpen()
    ' - 機能 ： cmp.dic (会社名辞書）を読み込む
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 0:成功  1:辞書が未登録である  2:dicファイルがみつからない
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function AdvCmpOpen() As Integer
    End Function


    ' --------------------------------------------------------------------------------
    ' - 関数 ： AdvCmpClose()
    ' - 機能 ： cmp.dic を閉じる
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 0:成功せず
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Public Shared Function AdvCmpClose() As Integer
    End Function


    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetZipAddress()
    ' - 機能 ： 郵便番号から住所を取得する。（７桁もしくは３桁）
    ' --------------------------------------------------------------------------------
    ' - 引数 ： fFindFirst : 最初から検索する場合には True, 続けて検索する場合は False を指定する
    ' -        ： strZip   : ７桁もしくは３桁の郵便番号を半角数字で指定する
    ' -        ： strZip7  ： ７桁郵便番号が格納される
    ' -        ： strZip5  ： ５桁郵便番号が格納される
    ' -        ： strKen   ： 都道府県名が漢字で格納される
    ' -        ： strCty1  ： 市区郡が漢字で格納される
    ' -        ： strCty2  ： 政令市および場所により存在する区名が漢字で格納される
    ' -        ： strTwn   ： 町域が漢字で格納される
    ' -        ： strTwnEt ： 補足情報が漢字で格納される。不要の場合は空白
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 成功しない場合は 0 AdvZipOpen() していない場合は -1
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Public Shared Function GetZipAddress(ByVal fFindFirst As Integer, _
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strZip As String, _
        ByVal strZip5 As StringBuilder, _
        ByVal strZip7 As StringBuilder, _
        ByVal strKen As StringBuilder, _
        ByVal strCty1 As StringBuilder, _
        ByVal strCty2 As StringBuilder, _
        ByVal strTwn As StringBuilder, _
        ByVal strTwnExt As StringBuilder) _
    As Integer
    End Function


    ' --------------------------------------------------------------------------------
    ' - 関数 ： SeparateAddress()
    ' - 機能 ： 住所を意味的に分割した文字列にする
    ' --------------------------------------------------------------------------------
    ' - 引数 ： strAddress : 分割する住所
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： strAddress 以外のデータは分割した結果
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
Public Shared Function SeparateAddress( _
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strAddress As String, _
            ByVal strZip5 As StringBuilder, _
            ByVal strZip7 As StringBuilder, _
            ByVal strKen As StringBuilder, _
            ByVal strCty1 As StringBuilder, _
            ByVal strCty2 As StringBuilder, _
            ByVal strTwn As StringBuilder, _
            ByVal strTwnExt As StringBuilder) _
            As Integer
    End Function


    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetZipDecision()
    ' - 機能 ： 郵便番号から町域（詳細）文字列を取得する。
    ' --------------------------------------------------------------------------------
    ' - 引数 ： 例を参照のこと
    '        ： strZipCode   ： ７桁もしくは３桁の郵便番号を半角文字で受け取る
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 　失敗した場合は 0   
    '        ： strKen 　　　　愛知県
    '        ： strCty1　　　　春日井市
    '        ： strCty2　　　　
    '        ： strTwn 　　　　押沢町
    '        ： strTwnExt　　　枇杷島（補足）
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
Public Shared Function GetZipDecision( _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strZipCode As String, _
        ByVal strKen As StringBuilder, _
        ByVal strCty1 As StringBuilder, _
        ByVal strCty2 As StringBuilder, _
        ByVal strTwn As StringBuilder, _
        ByVal strTwnExt As StringBuilder) _
        As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetAllAddress()
    ' - 機能 ： 住所情報を１件ずつ呼び出す
    ' --------------------------------------------------------------------------------
    ' - 引数 ： fFindFirst : 最初から検索する場合には True, 続けて検索する場合は False を指定する
    ' -　　　　　　　　　　　　（辞書の中身をしらべる場合など）
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 以降には必要な住所情報が格納される
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
        Public Shared Function GetAllAddress(ByVal fFindFirst As Integer, _
    ByVal strZip5 As StringBuilder, _
    ByVal strZip7 As StringBuilder, _
    ByVal strJIS5Code As StringBuilder, _
    ByVal strKen As StringBuilder, _
    ByVal strCty1 As StringBuilder, _
    ByVal strCty2 As StringBuilder, _
    ByVal strTwn As StringBuilder, _
    ByVal strTwnExt As StringBuilder, _
    ByVal strKenK As StringBuilder, _
    ByVal strCty1K As StringBuilder, _
    ByVal strCty2K As StringBuilder, _
    ByVal strTwnK As StringBuilder, _
    ByVal strTwnExtK As StringBuilder) _
     As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetZipAddress2()
    ' - 機能 ： 郵便番号から住所を取得する。（７桁もしくは３桁）
    ' --------------------------------------------------------------------------------
    ' - 引数 ： fFindFirst : 最初から検索する場合には True, 続けて検索する場合は False を指定する
    ' -        ： strZip   : ７桁もしくは３桁の郵便番号を半角数字で指定する
    ' -        ： strZip7  ： ７桁郵便番号が格納される
    ' -        ： strZip5  ： ５桁郵便番号が格納される
    ' -        ： strKen   ： 都道府県名が漢字で格納される
    ' -        ： strCty1  ： 市区郡が漢字で格納される
    ' -        ： strCty2  ： 政令市および場所により存在する区名が漢字で格納される
    ' -        ： strTwn   ： 町域が漢字で格納される
    ' -        ： strTwnEt ： 補足情報が漢字で格納される。不要の場合は空白
    ' -        ： 以下５項目はカナ
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 成功しない場合は 0 AdvZipOpen() していない場合は -1
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function GetZipAddress2(ByVal fFindFirst As Integer, _
               <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strZip As String, _
                ByVal strZip5 As StringBuilder, _
                ByVal strZip7 As StringBuilder, _
                ByVal strKen As StringBuilder, _
                ByVal strCty1 As StringBuilder, _
                ByVal strCty2 As StringBuilder, _
                ByVal strTwn As StringBuilder, _
                ByVal strTwnExt As StringBuilder, _
                ByVal strKenK As StringBuilder, _
                ByVal strCty1K As StringBuilder, _
                ByVal strCty2K As StringBuilder, _
                ByVal strTwnK As StringBuilder, _
                ByVal strTwnExtK As StringBuilder) _
        As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetZipDecision2()
    ' - 機能 ： 郵便番号から町域（詳細）文字列を取得する。
    ' --------------------------------------------------------------------------------
    ' - 引数 ： 例を参照のこと
    '        ： strZipCode   ： ７桁もしくは３桁の郵便番号を半角文字で受け取る
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 　失敗した場合は 0   
    '        ： strKen 　　　　愛知県
    '        ： strCty1　　　　春日井市
    '        ： strCty2　　　　
    '        ： strTwn 　　　　押沢町
    '        ： strTwnExt　　　枇杷島（補足）
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function GetZipDecision2( _
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strZipCode As String, _
        ByVal strKen As StringBuilder, _
        ByVal strCty1 As StringBuilder, _
        ByVal strCty2 As StringBuilder, _
        ByVal strTwn As StringBuilder, _
        ByVal strTwnExt As StringBuilder, _
        ByVal strKenK As StringBuilder, _
        ByVal strCty1K As StringBuilder, _
        ByVal strCty2K As StringBuilder, _
        ByVal strTwnK As StringBuilder, _
        ByVal strTwnExtK As StringBuilder) _
        As Integer
    End Function
      
  
    ' --------------------------------------------------------------------------------
    ' - 関数 ： Yubin7JisCode()
    ' - 機能 ： 住所から郵便番号、JISコード、バーコードを引き出す
    ' --------------------------------------------------------------------------------
    ' - 引数 ： strAddress : 分割する住所
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： strAddress 以外のデータは分割した結果
    ' --------------------------------------------------------------------------------
    ' The address is passed ByVal: Mono copies a VBByRefStr back by its length in characters,
    ' which cuts multi-byte (UTF-8) text and throws. The library does not rewrite it.
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function Yubin7JisCode(ByVal szAddress As String, _
                               ByVal szJis5Code As StringBuilder, _
                               ByVal szZip7Code As StringBuilder, _
                               ByVal szBarCode As StringBuilder) _
    As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetCmpCode()
    ' - 機能 ： 会社名およびキーワードから郵便番号・住所を取得する。
    ' --------------------------------------------------------------------------------
    ' - 引数 ： nFindFirst     : 最初から検索する場合には True, 続けて検索する場合は False を指定する
    ' -        ： strSrcCmpName ： 検索する会社名またはキーワード
    ' -        ： strBaseCity   : 無くても可
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 成功しない場合は 0 
    ' --------------------------------------------------------------------------------
    ' The names are passed ByVal for the same reason as Yubin7JisCode's address.
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function GetCmpCode(ByVal fFindFirst As Integer, _
            ByVal strSrcCmpName As String, _
            ByVal strBaseCity As String, _
            ByVal intMode As Integer, _
            ByVal strZip5 As StringBuilder, _
            ByVal strZip7 As StringBuilder, _
            ByVal strJis As StringBuilder, _
            ByVal strKen As StringBuilder, _
            ByVal strCty1 As StringBuilder, _
            ByVal strCty2 As StringBuilder, _
            ByVal strTwn As StringBuilder, _
            ByVal strTwnExt As StringBuilder, _
            ByVal strCmpName As StringBuilder) _
        As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetZipAddressCmp()
    ' - 機能 ： 郵便番号から住所・会社名キーワードを取得する（７桁もしくは３桁）
    ' --------------------------------------------------------------------------------
    ' - 引数 ： fFindFirst : 最初から検索する場合には True, 続けて検索する場合は False を指定する
    ' -        ： strZip   : ７桁もしくは３桁の郵便番号を半角数字で指定する
    ' -        ： strZip7  ： ７桁郵便番号が格納される
    ' -        ： strZip5  ： ５桁郵便番号が格納される
    ' -        ： strKen   ： 都道府県名が漢字で格納される
    ' -        ： strCty1  ： 市区郡が漢字で格納される
    ' -        ： strCty2  ： 政令市および場所により存在する区名が漢字で格納される
    ' -        ： strTwn   ： 町域が漢字で格納される
    ' -        ： strTwnEt ： 補足情報が漢字で格納される。不要の場合は空白
    ' -        ： strCmpName : 会社名キーワードが漢字で格納される
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 成功した場合は 1 成功しない場合は 0 AdvZipOpen() していない場合は -1
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function GetZipAddressCmp(ByVal fFindFirst As Integer, _
           <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strZip As String, _
            ByVal strZip5 As StringBuilder, _
            ByVal strZip7 As StringBuilder, _
            ByVal strKen As StringBuilder, _
            ByVal strCty1 As StringBuilder, _
            ByVal strCty2 As StringBuilder, _
            ByVal strTwn As StringBuilder, _
            ByVal strTwnExt As StringBuilder, _
            ByVal strCmpName As StringBuilder) _
        As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetHyphenMode()
    ' - 機能 ： 現在設定されているハイフン置換モードを取得する
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： 1 : 半角 「 ‐ 」 - HYPHEN-MINUS      （設定なし）
    ' --------------------------------------------------------------------------------
    ' --------------------------         ： 2 : 全角 「 − 」 - MINUS SIGN          
    ' --------------------------         ： 3 : 全角 「 ― 」 - HORIZONTAL BAR      
    ' --------------------------         ： 4 : 半角 「 - 」 - HYPHEN              
    ' --------------------------         ： 5 : 全角 「 ‐ 」 - HYPHEN              
    ' --------------------------         ： 0 : 変換なし 
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
    Public Shared Function GetHyphenMode() As Integer
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： SetHyphenMode()
    ' - 機能 ： 住所中のハイフン置換モードを設定する
    ' --------------------------------------------------------------------------------
    ' - 引数 ： 1 : 半角 「 ‐ 」 - HYPHEN-MINUS      （設定なし）
    ' -        ： 2 : 全角 「 − 」 - MINUS SIGN    
    ' -        ： 3 : 全角 「 ― 」 - HORIZONTAL BAR
    ' -        ： 4 : 半角 「 - 」 - HYPHEN
    ' -        ： 5 : 全角 「 ‐ 」 - HYPHEN
    ' -        ： 0 : 変換なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： なし
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Public Shared Sub SetHyphenMode(ByVal nHyphenMode As Integer)
    End Sub

    ' --------------------------------------------------------------------------------
    ' - 関数 ： SetZip7OnlyMode()
    ' - 機能 ： 見つかった郵便番号を、７桁のみに設定する
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： なし
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Public Shared Sub SetZip7OnlyMode()
    End Sub

    ' --------------------------------------------------------------------------------
    ' - 関数 ： SetDictionaryDirectory()
    ' - 機能 ： 辞書ファイルが存在するフォルダを指定する
    ' --------------------------------------------------------------------------------
    ' - 引数 ： strDicPath    ： 辞書ファイルが存在するフォルダ
    ' -        ：              　デフォルトは「\Windows」または「\Winnt」」
    ' --------------------------------------------------------------------------------
    ' - 戻値 ： なし
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
      Public Shared Sub SetDictionaryDirectory( _
        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef strDicPath As String)
    End Sub

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetYu7DllVersion()
    ' - 機能 ： バージョン取得関数
    ' --------------------------------------------------------------------------------
    ' - 引数 ： なし
    ' --------------------------------------------------------------------------------
    ' - 戻値 ：バージョンコードを返却する　例）１．２３版 --> 123
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
Public Shared Function GetYu7DllVersion() As Long
    End Function

    ' --------------------------------------------------------------------------------
    ' - 関数 ： GetYu7DicVersion()
    ' - 機能 ： 各辞書のバージョン及び更新日付を返す関数
    ' --------------------------------------------------------------------------------
    ' - 引数 ： nDictionaryID ： 辞書種類ID(Yubin7.h 参照)
    ' --------------------------------------------------------------------------------
    ' - 戻値 ：バージョンコード及び更新日付を返却する
    ' --------------------------------------------------------------------------------
    <DllImport("advzip", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> _
Public Shared Function GetYu7DicVersion( _
       ByVal nDictionaryID As Integer, _
       ByVal nInfoID As Integer) _
   As Long
    End Function

#End Region

    ''' <summary>
    ''' 郵便番号と住所（文字列）の整合性チェック
    ''' </summary>
    ''' <param name="zipCd">7桁or3桁の郵便番号</param>
    ''' <param name="inputAddress">住所の文字列</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckZipAddress(ByVal zipCd As String, ByVal inputAddress As String) As Boolean

        ' Holds the space-stripped copy of the input, which every later step uses in place of
        ' inputAddress.
        Dim address As String
        ' Half-width and full-width spaces are removed for the dictionary lookup and the prefix
        ' test further down.
        address = inputAddress.Replace(" ", "").Replace("　", "")

        ' Each StringBuilder's capacity is the buffer size the marshaler hands to the native call,
        ' so every output field of the library must fit in 512 characters.
        Const buffSize As Integer = 512

        ' Receives the five-digit JIS code that Yubin7JisCode derives from the address. The same
        ' buffer is read again by the company-name check further down.
        Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
        ' Receives the seven-digit code that Yubin7JisCode finds for the address. This method
        ' reads only the JIS code.
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        ' Receives the barcode output that Yubin7JisCode requires. This method never reads it.
        Dim strBarCode As New System.Text.StringBuilder(buffSize)

        ' ken, cty and chou are filled through ByRef by GetAddress and are read only when that
        ' call returns True.
        Dim ken As String = Nothing
        ' Receives Add2 from GetAddress, which is the city field of the first matching record.
        Dim cty As String = Nothing
        ' Receives Add3 from GetAddress, which is the ward field (strCty2). For most addresses
        ' outside designated cities it is empty.
        Dim chou As String = Nothing


        '直接コード(JISコード)と比較
        Dim zipList As System.Collections.ArrayList = GetJisCdList(SharedFormat.ZipUnF(zipCd))
        ' Only the space-stripped copy of the address is handed over.
        If Yubin7JisCode(address, strJIS5Code, strZip7, strBarCode) > 0 Then
            ' zipList holds the JIS code of every plain dictionary record for this postal code.
            ' The check passes when the address resolves to any one of them. For example, if the
            ' code covers records whose addresses resolve to codes A and B, an address resolving
            ' to B is accepted.
            If zipList.Contains(strJIS5Code.ToString) Then
                'OK
                Return True
            End If
        End If

        '会社名付きデータをチェック
        Dim zipListCmp As System.Collections.ArrayList = GetJisCdListCmp(SharedFormat.ZipUnF(zipCd))
        ' This repeats the match against codes built from the company-name records for the same
        ' postal code. It covers codes that appear only in company-name data.
        If zipListCmp.Contains(strJIS5Code.ToString) Then
            'OK
            Return True
        End If

        '住所をチェック
        If GetAddress(SharedFormat.ZipUnF(zipCd), ken, cty, chou) Then
            ' Both sides of Or are always evaluated. The input may start with or without the
            ' prefecture. Using the header's example (愛知県, 春日井市, empty ward), "愛知県春日井市…" and
            ' "春日井市…" both pass. Note that chou holds the ward (Add3), not the town, and the
            ' input is tested here with its spaces removed.
            If address.StartsWith(ken & cty & chou) Or address.StartsWith(cty & chou) Then
                'OK
                Return True
            End If
        End If
      

        ' Reached only when all three stages fail: the plain JIS match, the company-name JIS match
        ' and the prefix test.
        Return False

    End Function

    ''' <summary>
    ''' 郵便番号がマッチするJISコードの一覧を取得
    ''' </summary>
    ''' <param name="zip">7桁or3桁の郵便番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetJisCdList(ByVal zip As String) As System.Collections.ArrayList

        ' Starts at 1 so the loop body runs at least once. After that it holds the last return
        ' value of GetZipAddress.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 asks the library to start a new search; it is set to 0 after the first call so later
        ' calls continue from the previous record.
        Dim nFindFirst As Integer = 1

        ' Codes are added in the order the records are read. Duplicates are kept when several
        ' records resolve to the same JIS code, and Contains in the caller is unaffected by them.
        Dim lst As New System.Collections.ArrayList

        ' Matches the buffer size used by CheckZipAddress, so the same native field sizes apply to
        ' every call.
        Const buffSize As Integer = 512

        ' These seven buffers are reused on every pass. Each call overwrites them, so only the
        ' current record's fields are available inside the loop.
        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)

        ' Output buffers for Yubin7JisCode, separate from the lookup buffers so converting one
        ' record does not overwrite the fields read from GetZipAddress.
        Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
        ' Kept apart from strZip7 so the seven-digit code that Yubin7JisCode writes cannot clobber
        ' the one that GetZipAddress wrote.
        Dim strZip7_1 As New System.Text.StringBuilder(buffSize)
        Dim strBarCode As New System.Text.StringBuilder(buffSize)
        Dim JisCode As String = ""

        ' The loop ends when the native call returns 0 or less. GetZipAddress is documented to return
        ' -1 when AdvZipOpen has not been called, and this class never calls AdvZipOpen, so
        ' callers must open the dictionary first.
        Do While nRet > 0

            ' zip is passed by reference as a VB string. Any rewrite by the native side changes
            ' only this method's local copy, because the parameter is ByVal here.
            nRet = GetZipAddress(nFindFirst, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt)

            ' Switching to continue mode after the first call makes each later pass read the next
            ' record, not restart at the first one.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' The JIS conversion runs only for a record actually returned, so stale buffer
            ' contents from a previous pass are never converted twice after the search ends.
            If nRet > 0 Then

                '取り出した情報をもとに５桁コード(JISコード)を調べる
                nGet = Yubin7JisCode(strKen.ToString & strCty1.ToString & strCty2.ToString & strTwn.ToString & strTwnExt.ToString, strJIS5Code, strZip7_1, strBarCode)
                ' nGet is tested as a Boolean, so any nonzero return counts as success here,
                ' unlike the > 0 tests used elsewhere in this class.
                If nGet Then
                    ' The code is stored as a string so that CheckZipAddress can compare it with
                    ' strJIS5Code.ToString through ArrayList.Contains.
                    lst.Add(strJIS5Code.ToString)
                End If

            End If

        Loop

        ' An unknown postal code gives an empty list. It also gives an empty list when the first
        ' call returns 0 or less, so Contains in the caller is then always False.
        Return lst

    End Function

    ''' <summary>
    ''' 郵便番号から住所（文字列）の取得
    ''' </summary>
    ''' <param name="zip">7桁or3桁の郵便番号</param>
    ''' <param name="Add1">都道府県</param>
    ''' <param name="Add2">市区郡</param>
    ''' <param name="Add3">政令市の区</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAddress(ByVal zip As String, ByRef Add1 As String, ByRef Add2 As String, ByRef Add3 As String) As Boolean

        ' Stays False unless a record is found. In that case the ByRef arguments are left exactly
        ' as the caller passed them.
        Dim returnBool As Boolean = False
        ' Starts at 1 to enter the loop. After each call it holds the return value of the plain
        ' search, or of the company-name search when the plain one returned 0.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' Flag for the plain search cursor.
        Dim nFindFirst As Integer = 1
        ' Separate flag for the company-name cursor, so that search also starts fresh on its first
        ' call.
        Dim nFindFirstc As Integer = 1
        Dim alst As New System.Collections.ArrayList
        Dim alstc As New System.Collections.ArrayList

        ' Same 512-character native buffer size as the other lookups in this class.
        Const buffSize As Integer = 512

        ' GetZipAddress and GetZipAddressCmp write into the same buffers, so whichever search
        ' answered last determines what is copied out.
        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        ' Receives the company keyword from GetZipAddressCmp. This method does not return it.
        Dim strCmpName As New System.Text.StringBuilder(buffSize)
        Dim nFindFirstc2 As New System.Text.StringBuilder(buffSize)
        Dim strJISCode As New System.Text.StringBuilder(buffSize)
        Dim strBarCode As New System.Text.StringBuilder(buffSize)

        Dim JIS As String = ""

        ' Every path through the body leaves nRet at 0 or below after the first pass. The body therefore
        ' runs once and returns at most one record.
        Do While nRet > 0

            ' The plain dictionary is tried first, so a postal code present in both plain and
            ' company-name data yields the plain record.
            nRet = GetZipAddress(nFindFirst, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt)

            ' Switches the plain search to continue mode, matching the protocol used by the list
            ' builders.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If
            '会社名無しデータを優先的に採用する

            If nRet = 0 Then
                ' This call fills the same address buffers as the plain search, so the copy below
                ' does not depend on which search succeeded.
                nRet = GetZipAddressCmp(nFindFirstc, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt, strCmpName)
                ' Switches the company-name search to continue mode after its first call.
                If nFindFirstc = 1 Then
                    nFindFirstc = 0
                End If

            End If


            '一個のみ採用
            If nRet > 0 Then

                ' Add1 gets the prefecture and Add2 the city. The town and supplementary fields
                ' are read by the native call but not returned.
                Add1 = strKen.ToString
                Add2 = strCty1.ToString
                ' Add3 gets the ward field. CheckZipAddress appends it to the prefix it tests, so
                ' an empty ward leaves the prefix as prefecture plus city.
                Add3 = strCty2.ToString

                ' Marks success, so the caller can trust the three ByRef values.
                returnBool = True

                ' Forcing nRet to 0 ends the loop after the first accepted record, even if the
                ' search has more.
                nRet = 0

            End If

        Loop

        ' True when either search returned a record. In that case the ByRef arguments hold that
        ' record's first three fields.
        Return returnBool

    End Function

    ''' <summary>
    ''' 郵便番号がマッチするJISコードの一覧を取得(会社名データ)
    ''' </summary>
    ''' <param name="zip">7桁or3桁の郵便番号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetJisCdListCmp(ByVal zip As String) As System.Collections.ArrayList

        ' Starts at 1 to enter the loop. After that it holds the last return value of
        ' GetZipAddressCmp.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 on the first call and 0 afterwards, so every company-name record for the code is
        ' visited once.
        Dim nFindFirst As Integer = 1

        ' Filled only from company-name records. CheckZipAddress consults it after the plain list
        ' fails.
        Dim lst As New System.Collections.ArrayList

        ' Same 512-character buffer size as the other lookups.
        Const buffSize As Integer = 512

        ' Reused for every record. Each call to GetZipAddressCmp replaces their contents.
        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        ' Receives the company keyword for each record. Only the address fields feed the JIS
        ' lookup, so this value is never used.
        Dim strProperName As New System.Text.StringBuilder(buffSize)

        ' Termination depends only on GetZipAddressCmp returning 0 or less.
        Do While nRet > 0

            '第一引き数に GetZipDecision() の第五引数は影響しない
            nRet = GetZipAddressCmp(nFindFirst, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt, strProperName)

            ' Switches to continue mode after the first call.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' Only a returned record is converted, so the list never gets an entry from a failed
            ' call.
            If nRet > 0 Then

                '取り出した情報をもとに５桁コード(JISコード)を調べる

                ' 複数の住所から選択する場合は、一度すべて取り出しておく
                ' ここで考えられる問題点は、欲しいデータが取り出しコメントに含まれている場合である。

                ' ↑これは起こりえないと思われる

                Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
                ' These buffers are created fresh for each record, so one record's conversion
                ' output cannot carry over to the next.
                Dim strZip7_1 As New System.Text.StringBuilder(buffSize)
                Dim strBarCode As New System.Text.StringBuilder(buffSize)
                ' The address is rebuilt from the record's fields with no separators: prefecture,
                ' city, ward, town and supplement. This is the same form GetJisCdList uses, so
                ' both lists hold codes derived the same way.
                Dim nGetAddress As Integer = Yubin7JisCode(strKen.ToString & strCty1.ToString & strCty2.ToString & strTwn.ToString & strTwnExt.ToString, strJIS5Code, strZip7_1, strBarCode)
                ' Unlike GetJisCdList, only a strictly positive result adds a code.
                If nGetAddress > 0 Then
                    ' Stored as a string so that Contains in CheckZipAddress compares by value
                    ' with strJIS5Code.ToString.
                    lst.Add(strJIS5Code.ToString)
                End If

            End If

        Loop

        ' An empty list when the code has no company-name records or the first call returns 0 or
        ' less.
        Return lst

    End Function

    ''' <summary>
    ''' 郵便番号・住所で検索し、住所データを返却
    ''' </summary>
    ''' <param name="zip">検索する郵便番号(NULL可)</param>
    ''' <param name="addr">検索する住所(NULL可)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SearchAddress(ByVal zip As String, ByVal addr As String) As List(Of Entity.WorkEntity.WkEntityAddress)

        ' Len returns 0 for Nothing, so either argument may be Nothing and its branch is skipped.
        ' When both are empty the result is an empty list.
        Dim lst As New List(Of Entity.WorkEntity.WkEntityAddress)

        '有効な郵便番号の場合・・・郵便番号にてデータ検索
        If Len(zip) > 0 Then
            ' Plain dictionary records for the given postal code, with kana fields filled and
            ' company name empty.
            lst.AddRange(GetAddressListByZipCode(zip))
            ' Company-name records for the same code, with company name filled and kana fields
            ' empty.
            lst.AddRange(GetAddressListCmpByZipCode(zip))
        End If

        '有効な住所の場合・・・住所にて、郵便番号取得
        If Len(addr) > 0 Then
            ' Same 512-character buffer size as the other lookups.
            Const buffSize As Integer = 512
            ' Receives the JIS code that Yubin7JisCode requires as an output. This method reads
            ' only the seven-digit code.
            Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
            ' Receives the seven-digit code resolved from the address. It becomes the key for the
            ' extra zip search below.
            Dim strZip7 As New System.Text.StringBuilder(buffSize)
            Dim strBarCode As New System.Text.StringBuilder(buffSize)
            ' A separate variable holds the text passed to the native call, so addr itself is what
            ' the substring and company-name searches receive.
            Dim searchAddr As String = addr
            ' When the address resolves to a code, every plain record for that code is added. The
            ' result then also includes other town areas that share the code.
            If Yubin7JisCode(searchAddr, strJIS5Code, strZip7, strBarCode) > 0 Then
                ' Records already found by the zip branch can be added a second time here when
                ' both arguments point to the same code.
                lst.AddRange(GetAddressListByZipCode(strZip7.ToString))
            End If
            ' A substring search over every dictionary record. It is the slowest source, because
            ' it reads the whole dictionary.
            lst.AddRange(GetAddressListByAddress(addr))
            ' The address text is also used as a company name or keyword, so company entries whose
            ' name matches it are included.
            lst.AddRange(GetAddressListCmpByCmpName(addr))
        End If

        '検索結果をOrderBy
        Dim lstRet As List(Of Entity.WorkEntity.WkEntityAddress) = lst.OrderBy(Function(x) x.Zip7).Distinct().ToList()
        ' Sorted by seven-digit code. Distinct keeps only the first of any entries that
        ' WkEntityAddress equality treats as the same.
        Return lstRet

    End Function

    ' --------------------------------------------------------------------------------
    ' - 処理   ： 郵便番号から住所を取得する
    ' --------------------------------------------------------------------------------
    ' - 機能   ： 郵便番号から住所を取得し、AddressEntityのListにして返却する
    ' - 引数   ： 
    ' - 戻り値 ： 
    ' --------------------------------------------------------------------------------
    Private Shared Function GetAddressListByZipCode(ByVal zip As String) As List(Of Entity.WorkEntity.WkEntityAddress)

        ' Starts at 1 to enter the loop. After that it holds the last return value of
        ' GetZipAddress2.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 for the first call and 0 for each later call, under the library's continue protocol.
        Dim nFindFirst As Integer = 1

        ' One entry per record returned, in dictionary order.
        Dim lst As New List(Of Entity.WorkEntity.WkEntityAddress)

        ' Same 512-character buffer size as the other lookups.
        Const buffSize As Integer = 512

        ' The first seven buffers receive the kanji fields and the five with a K suffix receive
        ' the kana fields. Each call overwrites them all.
        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        ' Kana counterparts of the prefecture, city, ward, town and supplement fields, which only
        ' GetZipAddress2 fills.
        Dim strKenK As New System.Text.StringBuilder(buffSize)
        Dim strCty1K As New System.Text.StringBuilder(buffSize)
        Dim strCty2K As New System.Text.StringBuilder(buffSize)
        Dim strTwnK As New System.Text.StringBuilder(buffSize)
        Dim strTwnExtK As New System.Text.StringBuilder(buffSize)

        Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
        Dim strZip7_1 As New System.Text.StringBuilder(buffSize)
        Dim strBarCode As New System.Text.StringBuilder(buffSize)
        Dim JisCode As String = ""


        Do While nRet > 0

            ' GetZipAddress2 is the variant that also returns the kana fields, so entries from
            ' this path carry readings as well as kanji.
            nRet = GetZipAddress2(nFindFirst, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt, strKenK, strCty1K, strCty2K, strTwnK, strTwnExtK)

            ' Switches to continue mode after the first call.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' A new entity is built only for a returned record. The loop then tests nRet again and
            ' stops at 0 or below.
            If nRet > 0 Then

                '取り出した情報をもとに住所管理クラスを作成する
                Dim et As New Entity.WorkEntity.WkEntityAddress
                ' Every field is copied out with ToString, so the entity does not share the
                ' buffers that the next call overwrites.
                With et
                    .Zip5 = strZip5.ToString
                    .Zip7 = strZip7.ToString
                    .Ken = strKen.ToString
                    .Cty1 = strCty1.ToString()
                    .Cty2 = strCty2.ToString()
                    .Twn = strTwn.ToString()
                    .TwnExt = strTwnExt.ToString()
                    .KenK = strKenK.ToString()
                    .Cty1K = strCty1K.ToString()
                    .Cty2K = strCty2K.ToString()
                    .TwnK = strTwnK.ToString()
                    .TwnExtK = strTwnExtK.ToString
                    ' Zip and CmpName are set to empty strings, so entries from plain data are
                    ' told apart from company-name entries by an empty CmpName.
                    .Zip = ""       'クリア
                    .CmpName = ""   'クリア
                End With
                ' Added as soon as it is built, so the list keeps dictionary order until
                ' SearchAddress sorts it.
                lst.Add(et)

            End If

        Loop

        ' An empty list when the code matches no plain record or the first call returns 0 or less.
        Return lst

    End Function

    ' --------------------------------------------------------------------------------
    ' - 処理   ： 住所から郵便番号を取得する
    ' --------------------------------------------------------------------------------
    ' - 機能   ： 住所文字列に包含されている郵便番号を検索する
    ' - 引数   ： addr：住所文字列（都道府県）
    ' - 戻り値 ： AddressEntityのListオブジェクト
    ' - 備考   ： 
    ' --------------------------------------------------------------------------------
    Private Shared Function GetAddressListByAddress(ByVal addr As String) As List(Of Entity.WorkEntity.WkEntityAddress)

        ' Starts at 1 to enter the loop. After that it holds the last return value of
        ' GetAllAddress.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 restarts the walk at the first dictionary record, and 0 then steps through the rest.
        Dim nFindFirst As Integer = 1

        ' Holds only the records whose joined address contains addr.
        Dim lst As New List(Of Entity.WorkEntity.WkEntityAddress)

        ' Same 512-character buffer size as the other lookups.
        Const buffSize As Integer = 512

        ' Thirteen output buffers, one per field that GetAllAddress writes, including the JIS code
        ' and the kana fields.
        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        ' GetAllAddress fills this buffer, but the entity built below does not keep the JIS code.
        Dim strJIS5Code As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        Dim strKenK As New System.Text.StringBuilder(buffSize)
        Dim strCty1K As New System.Text.StringBuilder(buffSize)
        Dim strCty2K As New System.Text.StringBuilder(buffSize)
        Dim strTwnK As New System.Text.StringBuilder(buffSize)
        Dim strTwnExtK As New System.Text.StringBuilder(buffSize)


        Do While nRet > 0

            ' GetAllAddress takes no search key, so every record in the dictionary passes through
            ' this loop. The filtering happens in managed code below.
            nRet = GetAllAddress(nFindFirst, strZip5, strZip7, strJIS5Code, strKen, strCty1, strCty2, strTwn, strTwnExt, strKenK, strCty1K, strCty2K, strTwnK, strTwnExtK)

            ' Switches to continue mode after the first call.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' Only a returned record is tested, so buffers from the last failed call are never
            ' matched.
            If nRet > 0 Then

                ' The record is joined with no separators, in the same field order used for the
                ' JIS lookups. A match can therefore span a field boundary, such as the end of the
                ' city and the start of the town.
                Dim ad As String = strKen.ToString & strCty1.ToString & strCty2.ToString & strTwn.ToString & strTwnExt.ToString
                ' String.IndexOf(String) uses a culture-sensitive comparison, and addr is not
                ' stripped of spaces here. For example, "春日井市 押沢町" with a space does not match the
                ' joined "春日井市押沢町". An empty addr would match every record, but SearchAddress
                ' calls this only with non-empty text.
                If ad.IndexOf(addr) >= 0 Then
                    '取り出した情報をもとに住所管理クラスを作成する
                    Dim et As New Entity.WorkEntity.WkEntityAddress
                    ' All fields are copied out with ToString, because the buffers are overwritten
                    ' by the next GetAllAddress call.
                    With et
                        .Zip5 = strZip5.ToString
                        .Zip7 = strZip7.ToString
                        .Ken = strKen.ToString
                        .Cty1 = strCty1.ToString()
                        .Cty2 = strCty2.ToString()
                        .Twn = strTwn.ToString()
                        .TwnExt = strTwnExt.ToString()
                        .KenK = strKenK.ToString()
                        .Cty1K = strCty1K.ToString()
                        .Cty2K = strCty2K.ToString()
                        .TwnK = strTwnK.ToString()
                        .TwnExtK = strTwnExtK.ToString
                        ' Zip and CmpName are cleared to mark a plain-data entry, as in
                        ' GetAddressListByZipCode.
                        .Zip = ""       'クリア
                        .CmpName = ""   'クリア
                    End With
                    ' Records are added in dictionary order.
                    lst.Add(et)
                End If

            End If

        Loop

        ' An empty list when no record contains addr.
        Return lst

    End Function

    ' --------------------------------------------------------------------------------
    ' - 処理   ： 郵便番号から住所を取得する
    ' --------------------------------------------------------------------------------
    ' - 機能   ： 郵便番号から住所を取得し、AddressEntityのListにして返却する
    ' - 引数   ： 
    ' - 戻り値 ： 
    ' --------------------------------------------------------------------------------
    Private Shared Function GetAddressListCmpByZipCode(ByVal zip As String) As List(Of Entity.WorkEntity.WkEntityAddress)

        ' Starts at 1 to enter the loop. After that it holds the last return value of
        ' GetZipAddressCmp.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 on the first call and 0 afterwards.
        Dim nFindFirst As Integer = 1

        ' One entry per company-name record for the given code.
        Dim lst As New List(Of Entity.WorkEntity.WkEntityAddress)

        ' Same 512-character buffer size as the other lookups.
        Const buffSize As Integer = 512

        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        ' Receives the company keyword that becomes CmpName. This is the field that tells these
        ' entries apart from plain ones.
        Dim strCmpName As New System.Text.StringBuilder(buffSize)


        Do While nRet > 0

            ' This uses the same first-then-continue protocol as the plain search. Records are
            ' read until the call returns 0 or less.
            nRet = GetZipAddressCmp(nFindFirst, zip, strZip5, strZip7, strKen, strCty1, strCty2, strTwn, strTwnExt, strCmpName)

            ' Switches to continue mode after the first call.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' A new entity is built only for a returned record.
            If nRet > 0 Then

                '取り出した情報をもとに住所管理クラスを作成する
                Dim et As New Entity.WorkEntity.WkEntityAddress
                ' Every field is copied out with ToString so the entity does not share buffers
                ' that the next call overwrites.
                With et
                    .Zip5 = strZip5.ToString
                    .Zip7 = strZip7.ToString
                    .Ken = strKen.ToString
                    .Cty1 = strCty1.ToString()
                    .Cty2 = strCty2.ToString()
                    .Twn = strTwn.ToString()
                    .TwnExt = strTwnExt.ToString()
                    ' CmpName is filled only on this path and on the company-name search path.
                    ' Plain-data entries leave it empty.
                    .CmpName = strCmpName.ToString()
                    ' The kana fields are set to empty strings because GetZipAddressCmp has no
                    ' kana outputs. Empty strings keep them from staying Nothing.
                    .KenK = ""      'クリア
                    .Cty1K = ""     'クリア
                    .Cty2K = ""     'クリア
                    .TwnK = ""      'クリア
                    .TwnExtK = ""   'クリア
                End With
                ' Records are added in dictionary order.
                lst.Add(et)

            End If

        Loop

        ' An empty list when the code has no company-name records or the first call returns 0 or
        ' less.
        Return lst

    End Function

    ' --------------------------------------------------------------------------------
    ' - 処理   ： 会社名から郵便番号・住所を取得する
    ' --------------------------------------------------------------------------------
    ' - 機能   ： 会社名から郵便番号・住所を取得する（ベースシティ指定無し）
    ' - 引数   ：
    ' - 戻り値   ：
    ' --------------------------------------------------------------------------------
    Private Shared Function GetAddressListCmpByCmpName(ByVal srcCmpName As String) As List(Of Entity.WorkEntity.WkEntityAddress)

        ' Starts at 1 to enter the loop. After that it holds the last return value of GetCmpCode.
        Dim nRet As Integer = 1
        Dim nGet As Integer = 0
        ' 1 on the first call and 0 afterwards.
        Dim nFindFirst As Integer = 1

        ' One entry per company-name match, in the order GetCmpCode returns them.
        Dim lst As New List(Of Entity.WorkEntity.WkEntityAddress)

        ' Same 512-character buffer size as the other lookups.
        Const buffSize As Integer = 512

        Dim strZip5 As New System.Text.StringBuilder(buffSize)
        Dim strZip7 As New System.Text.StringBuilder(buffSize)
        Dim strKen As New System.Text.StringBuilder(buffSize)
        Dim strCty1 As New System.Text.StringBuilder(buffSize)
        Dim strCty2 As New System.Text.StringBuilder(buffSize)
        Dim strTwn As New System.Text.StringBuilder(buffSize)
        Dim strTwnExt As New System.Text.StringBuilder(buffSize)
        ' Receives the company name that GetCmpCode returns for each match. It becomes CmpName.
        Dim strProperName As New System.Text.StringBuilder(buffSize)
        ' GetCmpCode fills this JIS code buffer, but the entity built below does not keep it.
        Dim strJis5Code As New System.Text.StringBuilder(buffSize)

        ' This loop tests <> 0 where the other loops test > 0, so it ends only on a return of
        ' exactly 0. Any other value continues the search.
        Do While nRet <> 0

            ' The flag is copied into a local, so GetCmpCode receives 1 only on the first pass.
            Dim i As Integer = nFindFirst
            Dim base As String = ""

            ' The base city is passed empty; the declaration's header marks it as optional.
            nRet = GetCmpCode(i, srcCmpName, base, 0, strZip5, strZip7, strJis5Code, strKen, strCty1, strCty2, strTwn, strTwnExt, strProperName)

            ' Switches to continue mode after the first call.
            If nFindFirst = 1 Then
                nFindFirst = 0
            End If

            ' Any nonzero result is treated as a match here, including a negative one, which adds
            ' an entity from the current buffer contents.
            If nRet <> 0 Then

                '住所管理クラスを作成
                Dim et As New Entity.WorkEntity.WkEntityAddress
                ' Every field is copied out with ToString, because the buffers are overwritten by
                ' the next GetCmpCode call.
                With et
                    .Zip5 = strZip5.ToString
                    .Zip7 = strZip7.ToString
                    .Ken = strKen.ToString
                    .Cty1 = strCty1.ToString()
                    .Cty2 = strCty2.ToString()
                    .Twn = strTwn.ToString()
                    .TwnExt = strTwnExt.ToString()
                    ' CmpName comes from the company name that GetCmpCode returned, which can
                    ' differ from the search text srcCmpName.
                    .CmpName = strProperName.ToString()
                    ' The kana fields are set to empty strings because GetCmpCode has no kana
                    ' outputs. This keeps them consistent with GetAddressListCmpByZipCode.
                    .KenK = ""      'クリア
                    .Cty1K = ""     'クリア
                    .Cty2K = ""     'クリア
                    .TwnK = ""      'クリア
                    .TwnExtK = ""   'クリア
                End With
                ' Records are added in the order GetCmpCode returns them. SearchAddress sorts and
                ' deduplicates them later.
                lst.Add(et)

            End If

        Loop

        ' An empty list when the first call returns 0.
        Return lst

    End Function

End Class
End Namespace
