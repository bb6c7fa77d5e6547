Option Compare Text
Module modMain
    Public pubRID As String
    Public pubRPS As String
    Public pubUID As String
    Public pubUPS As String
    Public pubSkip1 As String
    Public pubSkip2 As String
    Public pubShop_bid As String
    Public pubIniFileName As String = "rakuraku.ini"
    Public pubSyouhinFileName As String = "syouhin.csv"

    ''' <summary>
    ''' The A aliases are the ANSI entry points, so strings pass as single-byte text and the read
    ''' call fills the buffer it is given in place.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" _
 (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" _
 (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefValue As String, ByVal lpReturnedString As String, _
 ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    '[共通]SYOUHIN定数
    Public Const conSYOUHIN_NO As Integer = 0                         '商品でデータグリッドビューでは0ベース
    Public Const conSYOUHIN_TEKIYOU As Integer = 1                    '適用(0:適用 1:適用外)
    Public Const conSYOUHIN_KANRI_ID As Integer = 2                   '楽天サーバーロード時は値のみで商品管理ID    
    ''' <summary>
    ''' Column index of the product name cell in frmSyouhin.dgvMain, which frmWordFuyo reads and
    ''' writes.
    ''' </summary>
    Public Const conSYOUHIN_MEI As Integer = 3
    Public Const conSYOUHIN_HANBAIKAKAKU As Integer = 4
    Public Const conSYOUHIN_POINT As Integer = 5
    Public Const conSYOUHIN_POINT_KIKAN As Integer = 6
    Public Const conSYOUHIN_POINT_HENKOUZUMI_KUBUN As String = "?"
    '[商品のポイント商品ボタン制御テキスト文字列
    Public Const conSYOUHIN_POINT_HENKOUZUMI_NAME As String = "変倍済み"
    Public Const conSYOUHIN_POINT_SHITEINASHI_NAME As String = "指定なし"


    Public pubSubFormTop As Integer
    Public pubSubFormLeft As Integer
    Public pubSubFormHeight As Integer
    Public pubSubFormWidth As Integer
    Public pubGazouFormTop As Integer
    Public pubGazouFormLeft As Integer
    Public pubGazouFormHeight As Integer
    Public pubGazouFormWidth As Integer

    ''' <summary>
    ''' Both strings are turned into bytes with UTF-8, and each must come to exactly 16 bytes to fit
    ''' the 128-bit block and key size set in Encrypt and Decrypt.
    ''' </summary>
    Private Const AesIV As String = "IV__PLACEHOLDER1"
    Private Const AesKey As String = "KEY_PLACEHOLDER1"

    'INIファイル読込関数
    Public Function IniFileRead(ByVal SecName As String, ByVal KeyName As String, ByVal DefValue As String, ByVal Filename As String) As String
        ' The 255-space buffer caps a read value at 254 characters, since the API ends what it
        ' writes with a null character.
        Dim strBuf As String = Space(255)

        GetPrivateProfileString(SecName, KeyName, DefValue, strBuf, Len(strBuf), Filename)
        ' Everything from the first null character on is unused buffer, so only the part before it
        ' is returned.
        IniFileRead = Left(strBuf, InStr(strBuf, vbNullChar) - 1)

    End Function

    'INIファイル書込関数
    Public Sub IniFileWrite(ByVal SecName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        WritePrivateProfileString(SecName, KeyName, Param, Filename)
    End Sub

    'AES暗号化関数
    Public Function Encrypt(ByVal text As String) As String
        ' Text is encrypted as UTF-16 bytes with AES-128 in CBC mode and PKCS#7 padding, then
        ' Base64. For example, "abc" is 6 bytes, is padded to 16, and comes back as 24 Base64
        ' characters. Decrypt must use the same key, IV and encoding to get the text back.
        Dim aes As New System.Security.Cryptography.AesCryptoServiceProvider()
        'ブロックサイズ
        aes.BlockSize = 128
        '鍵長
        aes.KeySize = 128
        'IV (初期化ベクトル)。ブロックサイズと同じ長さでなければならない
        'UTF8(8bit Unicode Transform Format)を使用
        aes.IV = System.Text.Encoding.UTF8.GetBytes(AesIV)
        '共有鍵
        'UTF8(8bit Unicode Transform Format)を使用
        aes.Key = System.Text.Encoding.UTF8.GetBytes(AesKey)

        'CBCモード(初期値)
        aes.Mode = System.Security.Cryptography.CipherMode.CBC
        'PKCS#7パディング(初期値)
        aes.Padding = System.Security.Cryptography.PaddingMode.PKCS7

        '文字列をバイト型配列に変換
        'ユニコードUTF-16としてバイト型配列に変換
        Dim strBytes As Byte() = _
            System.Text.Encoding.Unicode.GetBytes(text)

        '暗号化する
        Dim encBytes() As Byte
        Using encryptor As System.Security.Cryptography.ICryptoTransform = _
            aes.CreateEncryptor()
            encBytes = encryptor.TransformFinalBlock( _
                strBytes, 0, strBytes.Length)
        End Using
        'Base64で文字列に変更して結果を返す
        Return System.Convert.ToBase64String(encBytes)
    End Function

    'AES復号化関数
    Public Function Decrypt(ByVal text As String) As String
        ' An empty value (a first start, or a blank password) has nothing to decrypt.
        If text = "" Then Return ""
        'AesCryptoServiceProviderオブジェクトの作成
        Dim aes As New System.Security.Cryptography.AesCryptoServiceProvider()

        'ブロックサイズ
        aes.BlockSize = 128
        '鍵長
        aes.KeySize = 128
        'IV (初期化ベクトル)。ブロックサイズと同じ長さでなければならない
        'UTF8(8bit Unicode Transform Format)を使用
        aes.IV = System.Text.Encoding.UTF8.GetBytes(AesIV)
        '共有鍵
        'UTF8(8bit Unicode Transform Format)を使用
        aes.Key = System.Text.Encoding.UTF8.GetBytes(AesKey)

        'CBCモード(初期値)
        aes.Mode = System.Security.Cryptography.CipherMode.CBC
        'PKCS#7パディング(初期値)
        aes.Padding = System.Security.Cryptography.PaddingMode.PKCS7

        'Base64で表現された暗号文をバイト型配列に変換する
        Dim encBytes() As Byte = _
            System.Convert.FromBase64String(text)

        '復号化する
        Dim strBytes() As Byte
        ' Input must be Base64 made by Encrypt, since other text fails to convert, and the
        ' decrypted bytes are read back as UTF-16 to match Encrypt.
        Using decryptor As System.Security.Cryptography.ICryptoTransform = _
            aes.CreateDecryptor()
            strBytes = _
                decryptor.TransformFinalBlock(encBytes, 0, encBytes.Length)
        End Using
        'バイト型配列をユニコード文字列に変換して結果を返す
        Return System.Text.Encoding.Unicode.GetString(strBytes)
    End Function

    ''' <summary>
    ''' Results are added to the caller's array, which must already exist. If its last element is
    ''' empty, as in a fresh one-element array, filling starts at index 0 and overwrites that
    ''' element. Otherwise filling starts after the last element. The function returns True only
    ''' when at least one start and end pair was found.
    ''' </summary>
    Public Function funGetStrings( _
    ByVal strString As String, _
    ByVal strSt As String, _
    ByVal strEd As String, _
    ByRef strGetString As String()) _
 As Boolean
        '機能：指定された文字を2つ含まれている文字をIndex順に取得
        'パラメータ：strString：対象文字列  strSt：開始文字
        '　　　　　　strEd：終止文字    
        '戻り値：True:成功  False:失敗
        'strGetString:取得文字列配列

        '変数定義
        Dim blnRC As Boolean = False
        Dim intSLen As Integer
        Dim intStart As Integer
        Dim intEnd As Integer
        Dim intPrevEnd As Integer = 1

        intSLen = strGetString.GetUpperBound(0)

        If (strGetString(intSLen) = "") Then
            intSLen = 0
        Else
            intSLen += 1
        End If

        ' InStr follows Option Compare Text, so the markers match without regard to case, and all
        ' positions here are 1-based.
        intStart = InStr(intPrevEnd, strString, strSt)
        Do While intStart > 0

            ' intPrevEnd is the 1-based position of the start marker's last character, which is
            ' also the 0-based index of the character after it, so Substring can use it directly.
            ' For example, "a[x]b[y]" with "[" and "]" gives start 2, intPrevEnd 2, end 4 and
            ' Substring(2, 1) = "x". The next search starts at 5, finds 6 and yields "y".
            intPrevEnd = intStart + strSt.Length - 1
            '終止文字は開始文字の後から探し、次の開始文字は終止文字の後から探す
            intEnd = InStr(intPrevEnd + 1, strString, strEd)
            ' A start marker with no end marker after it ends the search, and pairs already found
            ' are kept.
            If intEnd = 0 Then Exit Do
            ReDim Preserve strGetString(intSLen)
            ' The length intEnd - intPrevEnd - 1 counts only the characters strictly between the
            ' markers, and spaces around them are trimmed.
            strGetString(intSLen) = Trim(strString.Substring(intPrevEnd, intEnd - intPrevEnd - 1))
            intSLen += 1
            ' The next start marker is searched for only after the whole end marker, so pairs
            ' never overlap.
            intStart = InStr(intEnd + strEd.Length, strString, strSt)
            blnRC = True
        Loop

        funGetStrings = blnRC

    End Function

End Module
