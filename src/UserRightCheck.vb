' Decides whether the program may run, returning True only when every check in UserCheckRight
' passes and showing a message box before each False. It first challenges the RightUser object
' from AxisRot_UserMath with a randomly picked request from a fixed table and expects the reply at
' the same index. It then checks the program name, then matches the user codes it gets against
' this computer's network adapters. Finally it reads two encrypted registry marker values, writing
' both when neither exists, and rejects the run when either value is present but does not decrypt
' to the expected marker.
Imports System.Net.NetworkInformation
Imports AxisRot_UserMath

Module UserRightCheck
    Public RUser As RightUser
    ''' <summary>
    ''' Indexes 1 to 10 hold the challenge strings filled at the start of UserCheckRight; slot 0 is
    ''' never read because RollDice returns at least 1.
    ''' </summary>
    Private Request(10) As String
    ''' <summary>
    ''' Paired with Request by index: the reply to Request(i) must equal Reply(i).
    ''' </summary>
    Private Reply(10) As String
    ''' <summary>
    ''' Scratch value holding the raw registry text, overwritten by each CheckRegS1 or CheckRegS2
    ''' call.
    ''' </summary>
    Private StrValue As String
    Private UserName As String
    Private MachineName As String

    Public Function UserCheckRight() As Boolean
        Dim ChkS1Exist As Boolean
        Dim ChkS1Right As Boolean
        Dim ChkS2Exist As Boolean
        Dim ChkS2Right As Boolean
        Dim UCode1 As String
        Dim UCode2 As String

        Request(1) = "ABCDEFG"
        Request(2) = "EGEKREL"
        Request(3) = "KFWEMFDIOPGUOPO"
        Request(4) = "468539ERE0372"
        Request(5) = "KGMFL4URJGMV"
        Request(6) = "JRTLTPFUIDEHRKF"
        Request(7) = "FLDDOERRJFBV"
        Request(8) = "SFDFKFGERUEIEO"
        Request(9) = "POUYTEEHJKBXC"
        Request(10) = "ZCCVBNKLHDSERTUY"

        Reply(1) = "183746FJFHE84"
        Reply(2) = "KJHGFDNVCU"
        Reply(3) = "RRTBT5678934"
        Reply(4) = "GHJMNFRRERE"
        Reply(5) = "HFERPTKV83KFG"
        Reply(6) = "MXBEELEUT9"
        Reply(7) = "383JKMTGF0EP"
        Reply(8) = "DFKJRTI40TRIG"
        Reply(9) = "RLJKWRFGOFD"
        Reply(10) = "49RTIFLBKSGTE335"

        ' A new RightUser is created on every call, so each check starts from a fresh instance.
        RUser = New RightUser

        Try
            Dim Dice As Integer
            Dim AskItem As String
            Dim RepItem As String

            ' Dice is in 1 to 10, and the same index picks both the request sent and the reply
            ' expected; for example Dice 4 sends Request(4) and requires Reply(4).
            Dice = RollDice(10)
            AskItem = Request(Dice)
            RepItem = RUser.Ask(AskItem)
            If RepItem <> Reply(Dice) Then
                'DLLファイルが壊れている
                If English Then
                    MsgBox("AxisRot_UserMath.dll is broken.")
                Else
                    MsgBox("正常なAxisRot_UserMath.dllファイルがありません。")
                End If
                Return False
            End If

            Dim ProgramName As String
            ProgramName = RUser.PrName("プログラム名")
            If ProgramName <> "軸変換" Then
                '別のプラグインのDLLファイル
                If English Then
                    MsgBox("AxisRot_UserMath.dll is for defferent program.")
                Else
                    MsgBox("軸変換用のAxisRot_UserMath.dllファイルではありません。")
                End If
                Return False
            End If

            UserName = RUser.CustomerName()
            MachineName = RUser.MachineName

            UCode1 = "UserCode1"
            UCode2 = "UserCode2"
            ' Whatever the two code strings hold after this call is what GetUsrCode matches
            ' against the local adapters.
            RUser.User("あなたは誰", UCode1, UCode2)

            If Not GetUsrCode(UCode1, UCode2) Then
                If English Then
                    MsgBox("This License is not for this Computer.")
                Else
                    MsgBox("このパソコンのライセンスではありません。")
                End If
                Return False
            End If

            ' Each pair receives whether the value exists and whether it decrypts to the marker.
            CheckRegS1(ChkS1Exist, ChkS1Right)
            CheckRegS2(ChkS2Exist, ChkS2Right)

            'どのレジストリ―にも記録されていない場合、レジストリ―にユーザーコードを書き込む。
            If Not ChkS1Exist And Not ChkS2Exist Then
                ' Both values are written only when neither exists, S2 first and then S1. Both are
                ' then read again so that the check below sees the new state. A failing write
                ' returns False at once.
                If Not MakeRegS2() Then
                    'レジストリ―が書き込めない
                    If English Then
                        MsgBox("Can't write in Registory S2.")
                    Else
                        MsgBox("レジストリＳ２に書き込めません。")
                    End If
                    Return False
                End If

                If Not MakeRegS1() Then
                    'レジストリ―が書き込めない
                    If English Then
                        MsgBox("Can't write in Registory S1.")
                    Else
                        MsgBox("レジストリＳ１に書き込めません。")
                    End If
                    Return False
                End If
                'レジストリへの書き込み完了
                CheckRegS1(ChkS1Exist, ChkS1Right)
                CheckRegS2(ChkS2Exist, ChkS2Right)
            End If

            'ユーザーコードの削除を確認
            If (ChkS1Exist And Not ChkS1Right) Or (ChkS2Exist And Not ChkS2Right) Then
                'ライセンス削除の厳しい掟。
                If English Then
                    ' Rejection applies when a value exists but decrypts to something else; a
                    ' missing value alone does not trigger it.
                    MsgBox("License is moved out of This Computer.")
                Else
                    MsgBox("このパソコンからライセンスが外されました。")
                End If
                Return False
            End If

            ' Reached when no present value is wrong. For example, with S1 present and correct and
            ' S2 absent, no write happens and no rejection applies, so the run is accepted.
            Return True

        Catch E As Exception
            ' Any exception from the DLL calls, the adapter scan, registry access or decryption
            ' ends here, is shown as its message and counts as a failed check.
            MsgBox(E.Message)
            Return False
        End Try
    End Function

    '乱数発生関数
    Function RollDice(ByVal NumSides As Integer) As Integer
        ' Draws one cryptographic random byte, 0 to 255, and maps it to 1..NumSides; with NumSides
        ' 10, a byte of 255 gives 255 Mod 10 + 1 = 6. NumSides must be positive, since Mod 0
        ' throws.
        Dim Rnd8() As Byte
        Dim Rnd32 As Int32

        '指定された数の配列を作成する（ここでは1個）
        Rnd8 = New Byte(0) {}
        'RNGCryptoServiceProviderオブジェクト作成
        Dim rng As New System.Security.Cryptography.RNGCryptoServiceProvider
        '乱数を取得し、配列Rnd8の値を変える
        rng.GetBytes(Rnd8)
        '乱数を整数に変換（Rnd32は正の値）
        Rnd32 = System.Convert.ToInt32(Rnd8(0))

        '乱数の範囲を1からNumSidesまでに変換して返す
        Return Rnd32 Mod NumSides + 1
    End Function
    ''' <summary>
    ''' Returns a boxed Boolean. It is True as soon as any adapter's type name, such as Ethernet,
    ''' equals Ucode1 and its physical address text, hex digits without separators, equals Ucode2.
    ''' It is False when no adapter matches, including when there are none.
    ''' </summary>
    Public Function GetUsrCode(ByVal Ucode1 As String, ByVal Ucode2 As String) As Object

        'まず、Import System.Net.NetworkInformation をファイルの先頭に書きます。

        Dim ipGlobalProperties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
        Dim nics() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
        Dim adp As NetworkInterface
        For Each adp In nics
            Dim ipProps As IPInterfaceProperties = adp.GetIPProperties()
            'ルーティングできないドメイングループポリシーが適用されているネットワークではLANデバイスのハードウェアアドレスすら得られない模様。
            '一部のネットワークカード以外は、ipProps.DnsSuffixで、ドメイン名が得られます。
            If Ucode1 = adp.NetworkInterfaceType.ToString AndAlso Ucode2 = adp.GetPhysicalAddress.ToString Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' R reports whether the marker value exists under the key from GetKey(2) and the subkey shown;
    ''' S reports whether that value decrypts to the expected marker. R starts True and S starts
    ''' False, and each exit narrows them.
    ''' </summary>
    Sub CheckRegS1(ByRef R As Boolean, ByRef S As Boolean)
        Const EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim tdes As New Simple3Des(EncryptKey)

        Dim RegistryKey As Microsoft.Win32.RegistryKey
        R = True
        S = False
        RegistryKey = GetKey(2)
        RegistryKey = OpenSKey(RegistryKey, "Software\Mnte")
        If RegistryKey Is Nothing Then
            '該当するレジストリキーは、存在しません。
            R = False
            Exit Sub
        End If

        Dim Ans As Object = GetRegistry(RegistryKey, "AxsRot")
        If Ans Is Nothing Then
            '該当するレジストリキーは、存在しません。
            R = False
            Exit Sub
        End If

        StrValue = CStr(Ans)
        ' A decryption error is not caught here and reaches the Catch in UserCheckRight.
        If tdes.DecryptData(StrValue) = "AxisRotYes" Then
            '該当するレジストリキーは、存在します。
            S = True
            Exit Sub
        End If
        S = False
    End Sub
    ''' <summary>
    ''' Same procedure as CheckRegS1, but against the key from GetKey(3) with its own subkey and
    ''' value name.
    ''' </summary>
    Sub CheckRegS2(ByRef R As Boolean, ByRef S As Boolean)
        Const EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim tdes As New Simple3Des(EncryptKey)

        Dim RegistryKey As Microsoft.Win32.RegistryKey
        R = True
        S = False
        RegistryKey = GetKey(3)
        RegistryKey = OpenSKey(RegistryKey, "SOFTWARE\BvupOD")
        If RegistryKey Is Nothing Then
            '該当するレジストリキーは、存在しません。
            R = False
            Exit Sub
        End If

        Dim Ans As Object = GetRegistry(RegistryKey, "Byjtspu")
        If Ans Is Nothing Then
            '該当するレジストリキーは、存在しません。
            R = False
            Exit Sub
        End If

        StrValue = CStr(Ans)
        If tdes.DecryptData(StrValue) = "AxisRotYes" Then
            '該当するレジストリキーは、存在します。
            S = True
            Exit Sub
        End If
        S = False
    End Sub

    ''' <summary>
    ''' Creates the subkey chain one level at a time under the key from GetKey(2), then stores the
    ''' encrypted marker that CheckRegS1 later decrypts and compares. It uses the same key string as
    ''' CheckRegS1, so the stored text decrypts back to the marker there. A Nothing at either level
    ''' means the key could not be created, and False is returned.
    ''' </summary>
    Private Function MakeRegS1() As Boolean
        Const EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim tdes As New Simple3Des(EncryptKey)

        Dim RegistryKey As Microsoft.Win32.RegistryKey
        RegistryKey = GetKey(2)
        RegistryKey = CreateSKey(RegistryKey, "Software")
        If RegistryKey Is Nothing Then
            '作成失敗（アクセス権がありません。）
            Return False
        End If
        '↓は作ったキーに文字列を設定
        RegistryKey = CreateSKey(RegistryKey, "Mnte")
        If RegistryKey Is Nothing Then
            '作成失敗（アクセス権がありません。）
            Return False
        End If
        Dim encValue As String = tdes.EncryptData("AxisRotYes")

        If SetRegistry(RegistryKey, "AxsRot", encValue) Then
            '書き込み成功
            Return True
        End If
        '書き込み失敗
        Return False
    End Function
    ''' <summary>
    ''' Mirror of MakeRegS1 for the location CheckRegS2 reads, built under the key from GetKey(3).
    ''' </summary>
    Private Function MakeRegS2() As Boolean
        Const EncryptKey As String = "ENCRYPTION_KEY_PLACEHOLDER"
        Dim tdes As New Simple3Des(EncryptKey)

        Dim RegistryKey As Microsoft.Win32.RegistryKey
        RegistryKey = GetKey(3)
        RegistryKey = CreateSKey(RegistryKey, "SOFTWARE")
        If RegistryKey Is Nothing Then
            '作成失敗（アクセス権がありません。）
            Return False
        End If
        '↓は作ったキーに文字列を設定
        RegistryKey = CreateSKey(RegistryKey, "BvupOD")
        If RegistryKey Is Nothing Then
            '作成失敗（アクセス権がありません。）
            Return False
        End If
        Dim encValue As String = tdes.EncryptData("AxisRotYes")

        If SetRegistry(RegistryKey, "Byjtspu", encValue) Then
            '書き込み成功
            Return True
        End If
        '書き込み失敗
        Return False
    End Function


End Module
