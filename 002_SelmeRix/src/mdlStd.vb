' Holds program-wide state that the rest of the program reads and writes directly: login and QR
' data, registration and contract fields, service addresses, mail and card settings, folder paths
' and the Jet connection string. Field initializers run in declaration order when the module is
' first touched, so pbl_strAppPath is taken from the executing assembly's folder before any path
' or connection string is built from it. setup.ini keeps a few values through the INI API:
' LoadIniFile first creates the file with defaults via CreateIniFile and SaveIniFile when it is
' absent, then reads it back. Registration data goes to the per-user VB settings store, and
' IsContractTerm classifies today against a contract window.
#Region " Option Statements "
Option Strict On
Option Explicit On
#End Region

#Region " Imports "
Imports System
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Diagnostics.Process
Imports System.Data.OleDb
Imports System.Windows.Forms

Imports System.Web

Imports Microsoft.VisualBasic
#End Region

Module mdlStd

#Region " [SubVersion]                              等 Added "

   Public LoginID As String
   Public LoginPass As String

   Public mstLoginID As String
   Public mstLoginPass As String

   Public PriProc As Short

   Public BtnCanc As Boolean = False

   ''' <summary>
   ''' Declared without bounds, so each array stays Nothing until it is sized with ReDim, and
   ''' reading an element before that throws NullReferenceException.
   ''' </summary>
   Public QRSuru() As Boolean
   Public QRSuu As Short
   Public QRName() As String
   Public QRID() As String
   Public QRPass() As String
   Public QRBaseID() As Int32
   Public QRMail() As String
   Public QRMID() As Int32
   Public QRMailSuu As Short

#End Region


   '~~~<Variable Declaration> 
#Region " [Version]                              米 Added/Extra "

   '************************************************************************************************
   '* Name  : pbl_dblVersion
   '* 型    : Double
   '* 機能   : アプリケーションのバージョンを保持します
   '*        : このオブジェクトは、ますアプリケーションの開始時に初期化を行う。
   '* 備考   : 初期化処理は、Form.Load の最初で行う事。
   '*        : Application_Initialize では、うまく行かない。
   '************************************************************************************************
   Public pbl_dblVersion As Double = 1.02

#End Region


#Region " [Environment]                            ■ Added/Extra "

   '********************************************************************************
   '* Name  : GetAppPath
   '* Return: アプリケーションパス（App.Path）情報。
   '* Para  : None
   '* 機能  : アプリケーションパス（App.Path）情報を取得します。
   '* 備考  : None
   '********************************************************************************
   Public Function GetAppPath() As String
      '~~~<Security>
      '~~~<Roll Back> 
      '~~~<Error Trap> 
      Try
         ' Location is the full path of the loaded assembly file and DirectoryName drops the file
         ' name, so the result has no trailing separator; that is why every path built below adds
         ' its own backslash.
         Dim objFin As New FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
         'This method candidates to be used in Splash form.
         GetAppPath = objFin.DirectoryName

      Catch ex As Exception
         ' A new clsError is built here instead of using pbl_clsErr: this runs from the
         ' pbl_strAppPath initializer, and pbl_clsErr is declared further down, so it is still
         ' Nothing at that point. After the message the function returns Nothing.
         MessageBox.Show(ex.Message, _
                         New clsError().MessageError, _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation)

      End Try
      '~~~<Function End>
   End Function
   '~~~</DEF>

#End Region

   '~~~<Variable Declaration> 
#Region " [AppPath]                                           "

   '********************************************************************************
   '* Name  : pbl_strAppPath
   '* 型    : String
   '* 機能  : アプリケーションパスを保持します。
   '********************************************************************************
   Public pbl_strAppPath As String = mdlStd.GetAppPath

#End Region

   '~~~<Variable Declaration> 
#Region " [AppName]                                 米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strAppNameDefault
   '* 型    : String
   '* 機能  : アプリケーション名を保持します。
   '* 備考  : この変数でインストール先のディレクトリ名、アプリケーション名が決まります。
   '********************************************************************************
   Public pbl_strAppNameDefault As String = "SelmeRix"

#End Region

#Region " [Common Dialog]                          米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_frmSplash
   '* 型    : frmSplash
   '* 機能  : スプラッシュ画面を保持します
   '********************************************************************************
   Public pbl_frmSplash As New frmSplash

#End Region

#Region " [Error]                                  米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_clsErr
   '* 型    : clsError
   '* 機能  : エラー情報を保持します
   '********************************************************************************
   Public pbl_clsErr As New clsError

#End Region

#Region " [Regist]                                 米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_blnIsEnableTransfer
   '* 型    : Boolean
   '* 機能   : 各機能の誘導を
   '*        : true:可能 false:不可能
   '* 備考   : 基本は未登録の場合は、誘導する。が、ローカルで契約期間終了し、
   '*        : サーバーで再契約した時に隙間時間で誘導が実行されると混乱してしまう。
   '*        : この事を避ける為、未契約後１ヶ月以内の開発者機能以外の誘導は禁止する。
   '*        : （但し、各機能内に次回誘導を登録するフィールド（開発者権限でクリア）を持てば、
   '*        : この管理は必要なくなる）
   '********************************************************************************
   Public pbl_blnIsEnableTransfer As Boolean

   '********************************************************************************
   '* Name  : pbl_intregShopNo
   '* 型    : Integer
   '* 機能   : 店舗 No を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_intregShopNo As Int32

   '********************************************************************************
   '* Name  : pbl_strregShopPass
   '* 型    : String
   '* 機能   : 店舗 Pass を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_strregShopPass As String

   '********************************************************************************
   '* Name   : pbl_intregShpFStat
   '* 型     : Integer
   '* 機能   : 契約の有効状態
   '*        : 2:有効 -2:期限切れ
   '* 備考   : None
   '********************************************************************************
   Public pbl_intregShpFStat As Short

   '********************************************************************************
   '* Name   : pbl_datregStartDateLocal
   '* 型     : Date
   '* 機能   : 契約開始日(Local) を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_datregStartDateLocal As Date

   '********************************************************************************
   '* Name   : pbl_datregEndDateLocal
   '* 型     : Date
   '* 機能   : 契約終了日(Local) を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_datregEndDateLocal As Date

   '********************************************************************************
   '* Name   : pbl_datregStartDateRemote
   '* 型     : Date
   '* 機能   : 契約開始日(リモート) を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_datregStartDateRemote As Date

   '********************************************************************************
   '* Name   : pbl_datregEndDateRemote
   '* 型     : Date
   '* 機能   : 契約終了日(リモート) を保持します
   '* 備考   : None
   '********************************************************************************
   Public pbl_datregEndDateRemote As Date

#End Region

#Region " [JYUUYO]                                 米 Added/Extra "

   '時間印字用　－－－－－－・
   Public SaiHakkouMode As Short
   Public PrintPlace As Short
   Public ScanOpen As Boolean
   Public flgPortOpen As Boolean

#End Region

#Region " [Log]                                    ■ Added/Extra "

   Public Const pbl_LOG_FILE_NAME As String = "Member.log"

#End Region

#Region " [HomePage]                               ■ Added/Extra "

   Public HPTcSta As String = "http://service.example/stftc.aspx"
   Public HPTaiki As String = "http://service.example/taiki.aspx"
   Public HPTaiki2 As String = "http://service.example/taiki2.htm"
   Public HPAdress As String = "http://service.example/timeforlocal.aspx"
   Public mstHPAdress As String = "http://service.example/master.aspx"
   Public tcHPAdress As String = "http://service.example/TimeCard.aspx"
   ''' <summary>
   ''' Unlike the page addresses above, DataMoto names a folder and ends in a slash.
   ''' </summary>
   Public DataMoto As String = "http://service.example/set/"
   Public TcStfID As Int32

#End Region

#Region " [Card]                                   ■ Added/Extra "

   Public CardFont As String = "ＭＳ ゴシック"
   Public CardNameX As Short = 10
   Public CardNameY As Short = 20
   Public CardNameSize As Single = 10.5F
   ''' <summary>
   ''' Brushes.Black is a shared system brush, so code that draws with it must not dispose it.
   ''' </summary>
   Public CardColor As System.Drawing.Brush = System.Drawing.Brushes.Black
   Public pbl_QRScan As Boolean = True

#End Region

#Region " [Mail]                                   ■ Added/Extra "

   ''' <summary>
   ''' The SMTP and POP hosts, the sender and the account name are fixed in code; only the password
   ''' below comes from the settings store.
   ''' </summary>
   Public pbl_SMTPName As String = "mail.vendor.example"
   Public pbl_POPName As String = "pop.vendor.example"
   Public pbl_fromAddr As String = "info@vendor.example"
   Public pbl_fromName As String = "info@vendor.example"
   Public pbl_MAcount As String = "mailuser"
   ''' <summary>
   ''' Read once, at module initialization, from the per-user VB settings store under the
   ''' application name, section Settings, key MailPassword. The literal fallback is returned when
   ''' the key is absent. Later changes to the store are not seen until the program restarts or this
   ''' field is reassigned.
   ''' </summary>
   Public pbl_MPass As String = GetSetting(pbl_strAppNameDefault, "Settings", "MailPassword", "YOUR_MAIL_PASSWORD")
   Public pbl_ModemT As Int32 = 0

#End Region

#Region " [Login]                                  ■ Added/Extra "

   Public ADMassage As String
   Public LoginPat As Short
   Public Daksel As Short

   ''' <summary>
   ''' Both master passwords are loaded the same way as the mail password, each from its own key,
   ''' and each falls back to the literal default when its key is absent.
   ''' </summary>
   Public pbl_strSubPointPasswordMaster As String = GetSetting(pbl_strAppNameDefault, "Settings", "SubPointPasswordMaster", "YOUR_MASTER_PASSWORD")
   Public pbl_strSetupPasswordMaster As String = GetSetting(pbl_strAppNameDefault, "Settings", "SetupPasswordMaster", "YOUR_MASTER_PASSWORD")

#End Region

#Region " [Folder]                                 ■ Added/Extra "

   '********************************************************************************
   '* Name   : pbl_strUploadFilePath
   '* 型     : String
   '* 機能   : アップロードファイルパス
   '* 備考   : Upload ファイルは、何らかのエラーで、transfer 出来ない折に
   '*        : 保管して置く為のファイル。
   '*        : 再度アップロード時に、自動で再送信され保管したファイルは削除される。
   '********************************************************************************
   Public pbl_strUploadFilePath As String = pbl_strAppPath & "\Upload"
   ''' <summary>
   ''' Each folder path is fixed at initialization from pbl_strAppPath. If GetAppPath failed and
   ''' returned Nothing, the &amp; operator treats it as empty and the paths become rooted at the
   ''' current drive, such as \Image.
   ''' </summary>
   Public pbl_strImageFilePath As String = pbl_strAppPath & "\Image"
   Public pbl_strLotteryFilePath As String = pbl_strAppPath & "\Lottery"
   Public pbl_strLogOutputPath As String = pbl_strAppPath & "\Log"

#End Region

#Region " [MDB]                                    ■ Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strMdbFileName
   '* 型    : Const String
   '* 機能  : メインMDB ファイル名を保持します。
   '* 備考  : None
   '********************************************************************************
   Public Const pbl_strMdbFileName As String = "selmerix.mdb"

   '********************************************************************************
   '* Name  : pbl_strMdbFilePath
   '* Para  : None
   '* 型    : String
   '* 機能  : メインMDB ファイルパスを保持します。
   '********************************************************************************
   '~~~<Def>
   '~~~<Security> 
   Public pbl_strMdbFilePath As String = pbl_strAppPath & "\" & pbl_strMdbFileName

   '********************************************************************************
   '* Name  : pbl_strMdbPassword
   '* Para  : None
   '* 型    : String
   '* 機能  : メインMDB ファイルアクセス password を保持します。
   '********************************************************************************
   '~~~<Def>
   '~~~<Security> 
   Public pbl_strMdbPassword As String = GetSetting(pbl_strAppNameDefault, "Settings", "MdbPassword", "YOUR_DB_PASSWORD")

   '********************************************************************************
   '* Name  : pbl_strConnectionString
   '* 型    : String
   '* 機能  : Access(mdb) Connection String を保持する
   '* 備考  : """Provider=""" & """Microsoft.Jet.OLEDB.4.0; Data Source="""...
   '*       : は、ADO オブジェクトを初期化する関数中で行ってもよい。
   '*       : ただし、接続使用後は、ADO 解放するのを忘れない事。（意外にリソースを食う形になる）
   '********************************************************************************
   Public pbl_strConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pbl_strMdbFilePath & _
                                              ";Jet OLEDB:Database Password=" & pbl_strMdbPassword & ";"

#End Region

#Region " [Contract]                               ■ Added/Extra "

#End Region

#Region " [Loan]                                   ■ Added/Extra "

#End Region

#Region " [WinAPI]                                 ■ Added/Extra "

   ''' <summary>
   ''' Four Int32 fields in Left, Top, Right, Bottom order. A VB Structure uses sequential layout by
   ''' default, so this matches the Win32 RECT layout when passed to API calls.
   ''' </summary>
   Public Structure RECT
      Public Left As Int32
      Public Top As Int32
      Public Right As Int32
      Public Bottom As Int32
   End Structure

#End Region

#Region " [Ini]                                    米 Added/Extra "

#Region " [Common]                                 米 Added/Extra "

   Public Const pbl_strIniFileName As String = "setup.ini"
   ''' <summary>
   ''' Relies on pbl_strAppPath being set first. LoadIniFile, SaveIniFile, CreateIniFile and
   ''' DeleteIniFile all act on this single path.
   ''' </summary>
   Public pbl_strIniFilePath As String = pbl_strAppPath & "\" & pbl_strIniFileName

#End Region

#Region " [General Section]                        ■ Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strgnrSystemName
   '* 型    : String
   '* 機能  : システム名を保持します
   '********************************************************************************
   Public pbl_strgnrSystemName As String

#End Region

#Region " [60524]                                  ■ Added/Extra "

   ''' <summary>
   ''' MotoMise is stored in the General section of setup.ini and pbl_CardX/pbl_CardY in the QR
   ''' section. LoadIniFile falls back to 0, 65 and 35 when a value cannot be parsed, and
   ''' CreateIniFile writes the same defaults.
   ''' </summary>
   Public MotoMise As Int32
   Public pbl_CardX As Short
   Public pbl_CardY As Short

#End Region

#End Region

#Region " [UpInfo]                                       "

   Public Const SHOW_INFO_LEVEL_INFORMATION As Short = 0
   Public Const SHOW_INFO_LEVEL_UPDATE As Short = 1
   Public Const SHOW_INFO_LEVEL_ALERT As Short = 2

#End Region

#Region " [Update of Software]                          "

#Region " [HostInfo]                               米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strInfoHost
   '* 型    : String
   '* 機能  : インフォメーションホスト名を保持します。
   '* 備考  : None
   '********************************************************************************
   Public pbl_strInfoHost As String

#End Region

#Region " [XmlInfoFile]                            米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strInfoXmlFileName
   '* 型    : String
   '* 機能  : Xml インフォメーションファイル名を保持します。
   '* 備考  : None
   '********************************************************************************
   Public pbl_strInfoXmlFileName As String

#End Region

#Region " [UpdateExe]                              米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_strUpdateExeFilePath
   '* 型    : String
   '* 機能  : アップデートエグゼファイルパスを保持します
   '* 備考  : None
   '********************************************************************************
   Public pbl_strUpdateExeFilePath As String = pbl_strAppPath & "\Update.exe"

#End Region

#Region " [ShowLastNow]                            米 Added/Extra "

   '********************************************************************************
   '* Name  : pbl_shtDaysOfShowInfo
   '* 型    : Short
   '* 機能  : 最後にインフォメーションを表示してからの経過日数を保持します
   '* 備考  : Info.Xml ファイルの読込み時に、最終読込日 + run_every > Now 時は、
   '*        : net アクセスは行わず、URLを表示するだけとする
   '********************************************************************************
   Public pbl_shtDaysOfShowInfo As Short = 3

#End Region

#Region " [UpInfoIni]                              米 Added/Extra "

   ''' <summary>
   ''' Read only by LoadInfoIniFile, and nothing here ever creates this file, so without it
   ''' pbl_strInfoHost and pbl_strInfoXmlFileName are never set.
   ''' </summary>
   Public pbl_strInfoIniFilePath As String = pbl_strAppPath & "\UpInfo.ini"

#End Region

#End Region

   ''' <summary>
   ''' Fills pbl_strgnrSystemName, MotoMise, pbl_CardX and pbl_CardY from setup.ini. It returns 1
   ''' once the reads finish, even when the numeric keys fell back to defaults. It returns -1 only
   ''' if an exception escapes the per-key handlers, for example from the SystemName read.
   ''' </summary>
   Public Function LoadIniFile() As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim lngFuncRes As Short = -1

      ' One 512-character buffer serves every key. Each read overwrites its contents, and its
      ' capacity is passed as the buffer size, so a longer value comes back cut off.
      Try
         '~~~<DEF>
         Dim objIniFile As StringBuilder = New StringBuilder(512)

         ' The result of CreateIniFile is not inspected. If the file still cannot be read, each
         ' read below returns the default passed to it.
         If System.IO.File.Exists(pbl_strIniFilePath) = False Then
            '初期化時には ini が存在しない。
            CreateIniFile()
         End If

         '~~~<[General Section]                     米 Added/Extra> 
         GetPrivateProfileString("General", "SystemName", "", _
                                 objIniFile, _
                                 Convert.ToUInt32(objIniFile.Capacity), _
                                 pbl_strIniFilePath)
         ' Copied out at once, because the next read reuses and overwrites the same buffer.
         pbl_strgnrSystemName = objIniFile.ToString

         Try
            GetPrivateProfileString("General", "MotoMise", "", _
                                    objIniFile, _
                                    Convert.ToUInt32(objIniFile.Capacity), _
                                    pbl_strIniFilePath)
            ' Integer.Parse throws on a missing, non-numeric or out-of-range value. The inner
            ' Catch turns that into 0, so a bad MotoMise does not fail the whole load.
            MotoMise = Integer.Parse(objIniFile.ToString)
         Catch ex As Exception
            MotoMise = 0
         End Try

         ' CardX and CardY share one handler. If either fails to parse or exceeds the Short range,
         ' both are reset: CardX=70 with CardY=abc ends as 65 and 35. A bad CardX also means CardY
         ' is never read.
         Try
            GetPrivateProfileString("QR", "CardX", "", _
                                    objIniFile, _
                                    Convert.ToUInt32(objIniFile.Capacity), _
                                    pbl_strIniFilePath)
            pbl_CardX = Short.Parse(objIniFile.ToString)

            GetPrivateProfileString("QR", "CardY", "", _
                                    objIniFile, _
                                    Convert.ToUInt32(objIniFile.Capacity), _
                                    pbl_strIniFilePath)
            pbl_CardY = Short.Parse(objIniFile.ToString)
         Catch ex As Exception
            'QR雛型調整
            pbl_CardX = 65
            pbl_CardY = 35

         End Try

         lngFuncRes = 1

      Catch ex As Exception
         '~~~<Error Trap>
         lngFuncRes = -1

      End Try

      Return lngFuncRes
   End Function

   ''' <summary>
   ''' Loads the information host name and XML file name from UpInfo.ini. The values are taken as
   ''' written, with no check on their content.
   ''' </summary>
   Public Function LoadInfoIniFile() As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim lngFuncRes As Short = -1

      Try
         '~~~<DEF>
         Dim objIniFile As StringBuilder = New StringBuilder(512)

         '~~~<[General Section]                     米 Added/Extra> 
         If System.IO.File.Exists(pbl_strInfoIniFilePath) = False Then
            ' Returns before either field is touched, so both keep their earlier values, or
            ' Nothing if they were never loaded.
            Return -1
         End If

         'インフォメーションイニファイル
         'ホスト名を取得
         GetPrivateProfileString("General", "InformationHost", "", _
                                 objIniFile, _
                                 Convert.ToUInt32(objIniFile.Capacity), _
                                 pbl_strInfoIniFilePath)
         pbl_strInfoHost = objIniFile.ToString

         'インフォメーションXMLファイル名を取得
         GetPrivateProfileString("General", "InformationXmlFileName", "", _
                                 objIniFile, _
                                 Convert.ToUInt32(objIniFile.Capacity), _
                                 pbl_strInfoIniFilePath)
         pbl_strInfoXmlFileName = objIniFile.ToString

         lngFuncRes = 1

      Catch ex As Exception
         '~~~<Error Trap>
         lngFuncRes = -1

      End Try

      Return lngFuncRes
   End Function

   '********************************************************************************
   '* Name  : SaveIniFile
   '* Para  : None
   '* Return: 処理結果（1:Success -1:Failure)
   '* 機能  : Ini file に情報を登録します
   '* 備考  : None
   '********************************************************************************
   '~~~<Def>
   '~~~<Security> 
   Public Function SaveIniFile() As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim lngFuncRes As Short = -1

      ' Writes the four fields under the same section and key names that LoadIniFile reads, so a
      ' save followed by a load round-trips them. The card offsets go out through ToString and
      ' come back through Short.Parse.
      Try
         '~~~<DEF>

         '~~~<[General Section]                     米 Added/Extra> 
         WritePrivateProfileString("General", "SystemName", pbl_strgnrSystemName, pbl_strIniFilePath)

         WritePrivateProfileString("General", "MotoMise", CStr(MotoMise), pbl_strIniFilePath)

         WritePrivateProfileString("QR", "CardX", pbl_CardX.ToString, pbl_strIniFilePath)
         WritePrivateProfileString("QR", "CardY", pbl_CardY.ToString, pbl_strIniFilePath)
         lngFuncRes = 1

      Catch ex As Exception
         '~~~<Error Trap>
         MessageBox.Show(pbl_clsErr.MessageCannotRegistData, _
                         pbl_clsErr.MessageError, _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation)

      End Try

      Return lngFuncRes
   End Function

   ''' <summary>
   ''' LoadIniFile calls this when setup.ini is absent. Called directly, it also empties an existing
   ''' file and resets the four in-memory fields to their defaults before saving them.
   ''' </summary>
   Public Function CreateIniFile() As Short
      '~~~<Function Declaration>
      Dim objFs As System.IO.FileStream
      Dim shtFuncRes As Short = -1

      Try
         '~~~<DEF>
         shtFuncRes = 1

         '初期値設定
         '指定されたパスにファイルを作成後、Closeする
         objFs = System.IO.File.Create(pbl_strIniFilePath)

         ' File.Create opens the file without sharing, so the stream is closed before SaveIniFile
         ' writes to the same path.
         objFs.Close()
         pbl_strgnrSystemName = "SelmeRix"
         MotoMise = 0
         pbl_CardX = 65
         pbl_CardY = 35
         ' The result becomes SaveIniFile's. SaveIniFile shows its own message and returns -1
         ' rather than throwing, so this Catch does not show a second message.
         shtFuncRes = SaveIniFile()

      Catch ex As Exception
         '~~~<Error Trap>
         shtFuncRes = -1
         MessageBox.Show(pbl_clsErr.MessageCannotRegistData, _
                         pbl_clsErr.MessageError, _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation)

      End Try

      Return shtFuncRes
   End Function

   ''' <summary>
   ''' File.Delete does not throw when the file is absent, so deleting a missing setup.ini still
   ''' returns 1. The next LoadIniFile then recreates the file with defaults.
   ''' </summary>
   Public Function DeleteIniFile() As Short
      '~~~<Function Declaration>
      Dim lngFuncRes As Short = -1

      Try
         '~~~<DEF>
         lngFuncRes = 1

         System.IO.File.Delete(pbl_strIniFilePath)

      Catch ex As Exception
         '~~~<Error Trap>
         lngFuncRes = -1
         MessageBox.Show(pbl_clsErr.MessageCannotDeleteData, _
                         pbl_clsErr.MessageError, _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation)

      End Try

      Return lngFuncRes
   End Function

#Region " [RedgistRegistry]                        ■ Added/Extra "

   ''' <summary>
   ''' Reads back the shop number and password that SetRegistInfo stores, from the same application
   ''' name and Settings section.
   ''' </summary>
   Public Function GetRegistInfo(ByRef ref_intShopNo As Int32, _
                                 ByRef ref_strPass As String, _
                                 ByRef ref_datStartDate As Date, _
                                 ByRef ref_datEndDate As Date) As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim lngFuncRes As Short = -1
      '~~~<DEF>
      Try
         ' If the stored ShopNo is not a valid integer, Convert.ToInt32 throws before Password is
         ' read. Both ByRef arguments then keep the caller's values, and the function returns -1
         ' without any message.
         ref_intShopNo = Convert.ToInt32(GetSetting(pbl_strAppNameDefault, "Settings", "ShopNo", ""))
         ref_strPass = GetSetting(pbl_strAppNameDefault, "Settings", "Password", "")

         lngFuncRes = 1

      Catch ex As Exception
         '~~~<Error Trap>

      End Try

      Return lngFuncRes
   End Function

   '********************************************************************************
   '* Name  : SetRegistInfo
   '* Para  : None
   '* Return: 処理結果（1:Success -1:Failure)
   '* 機能  : レジストリに情報を登録します
   '* 備考  : None
   '********************************************************************************
   '~~~<Def>
   '~~~<Security> 

   Public Function SetRegistInfo(ByVal val_intShopNo As Int32, _
                                 ByVal val_strPass As String) As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim lngFuncRes As Short = -1
      '~~~<DEF>
      Try
         ' Also records the application folder under AppPath. Each SaveSetting takes effect on its
         ' own, so if a later one throws, the earlier keys stay written and -1 is returned without
         ' a message.
         SaveSetting(pbl_strAppNameDefault, "Settings", "AppPath", pbl_strAppPath)
         SaveSetting(pbl_strAppNameDefault, "Settings", "ShopNo", val_intShopNo.ToString)
         SaveSetting(pbl_strAppNameDefault, "Settings", "Password", val_strPass)

         lngFuncRes = 1

      Catch ex As Exception
         '~~~<Error Trap>

      End Try

      Return lngFuncRes
   End Function

   '契約期間判定
   Public Function IsContractTerm(ByVal val_datStartDate As DateTime, ByVal val_datEndDate As DateTime) As Short
      '~~~<Function Declaration>
      '~~~<Variable Declaration> 
      Dim shtFuncRes As Short = 1

      ' Compares calendar dates only, against the local clock, so time of day never matters and
      ' both ends are inclusive: on the end date the result is 1, and on the next day it is -2.
      ' The start test runs first, so a window that has not yet begun gives -1 even if its end
      ' date is already past.
      If Now.Date < val_datStartDate.Date Then
         '契約開始前の場合
         shtFuncRes = -1

      ElseIf val_datEndDate.Date < Now.Date Then
         '契約終了後はは有効期間外
         shtFuncRes = -2

      End If

      Return shtFuncRes
   End Function

#End Region

End Module
