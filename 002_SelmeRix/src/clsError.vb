Option Explicit On
''' <summary>
''' Holds the fixed Japanese texts shown to users as private constants and exposes each one through
''' a read-only instance property, so callers need an instance to read them. clsEncode uses
''' MessageCannotGetData as its dialog body and MessageError as the caption, read through
''' pbl_clsErr. Editing a constant changes the text everywhere it is shown.
''' </summary>
Public Class clsError

    ''''' メッセージエラーの作成 '''''

    '''メッセージ（エラー）
    Private Const prv_strMessageError As String = "エラー"
    '''メッセージ（プログラム重複）
    Private Const prv_strMessageCannotDuplicatePg As String = "プログラムはすでに起動されています。"
    '''メッセージ（プログラム起動中止）
    Private Const prv_strMessageCannotStartPg As String = "プログラムの起動を中止します。"
    '''メッセージ（DB接続失敗）
    Private Const prv_strMessageCannotConnectDb As String = "データベースへの接続に失敗しました。"
    ''' メッセージ（Server接続失敗）
    Private Const prv_strMessageCannotConnectSb As String = "サーバーへの接続に失敗しました。"
    '''メッセージ（初期化ファイル誤り）
    Private Const prv_strMessageInitFileIncorrect As String = "設定ファイルの内容に誤りがあります。"
    '''メッセージ（データ取得失敗）
    Private Const prv_strMessageCannotGetData As String = "データの取得に失敗しました。"
    '''メッセージ（DBからのデータ取得失敗）
    Private Const prv_strMessageCannotGetDataFromDb = "データベースからのデータ取得に失敗しました。"
    '''メッセージ（データ登録失敗）
    Private Const prv_strMessageCannotRegistData As String = "データの登録に失敗しました。"
    '''メッセージ( データ削除失敗)
    Private Const prv_strMessageCannotDeleteData As String = "データの削除に失敗しました。"
    ''' メッセージ（サーバ接続失敗）
    Private Const prv_strMessageCannotConnectServer As String = "サーバに接続できません。"
    '''メッセージ( 認証失敗)
    Private Const prv_strMessageAuthorizationFailed As String = "認証に失敗しました。"
    '''メッセージ（契約期間前エラーメッセージ）
    Private Const prv_strMessageBeforeContractTerm As String = "ご契約期間はまだ始まっていません。"
    '''メッセージ（認証期間エラーメッセージ）
    Private Const prv_strMessageShpFStatTerm As String = "現在認証されていません。"
    '''メッセージ（契約期間超過）
    Private Const prv_strMessageAfterContractTerm As String = "ご契約期間はすでに終了しています。"
    '''メッセージ（シリアルポートをオープンできない時のメッセージ）
    Private Const prv_strMessageInvalidPort As String = "シリアルポートをオープンできませんでした。" & vbCrLf _
                                                             & "ポートの設定をご確認ください。"
    '''メッセージ（QR情報異常）
    Private Const prv_strMessageInvalidQrData As String = "読み込んだデータは無効です。"
    '''メッセージ（更新）
    Private Const prv_strMessageAlreadyUpdated As String = "更新は一日に一度限りとなっております。ご了承ください。"
    '''メッセージ(終了)
    Private Const prv_strMessageOverLotteryLastDay As String = "抽選最終日を過ぎています。抽選は行われません。"
    '''メッセージ(抽選処理失敗)
    Private Const prv_strMessageFailedLottery As String = "抽選処理に失敗しました。"
    '''メッセージ(転送失敗)
    Private Const prv_strMessageFailedTransfer As String = "サーバへのデータ転送に失敗しました。"

    ''' <summary>
    ''' Takes no arguments and sets nothing, since every value comes from a constant; its only role
    ''' is to let the class be created for its instance properties.
    ''' </summary>
    Public Sub New()

    End Sub

    ''''' プロパティー '''''

    Public ReadOnly Property MessageError() As String
        Get
            ' Serves as the dialog caption rather than the body text, as in clsEncode's error
            ' handling.
            Return prv_strMessageError
        End Get
    End Property
    Public ReadOnly Property MessageCannotDuplicatePg() As String
        Get
            Return prv_strMessageCannotDuplicatePg
        End Get
    End Property
    Public ReadOnly Property MessageCannotStartPg() As String
        Get
            Return prv_strMessageCannotStartPg
        End Get
    End Property
    Public ReadOnly Property MessageCannotConnectDb() As String
        Get
            Return prv_strMessageCannotConnectDb
        End Get
    End Property
    ''' <summary>
    ''' Two server-connection texts exist with different wording. This one and
    ''' MessageCannotConnectServer return different strings, so pick by the wording wanted.
    ''' </summary>
    Public ReadOnly Property MessageCannotConnectSb() As String
        Get
            Return prv_strMessageCannotConnectSb
        End Get
    End Property
    Public ReadOnly Property MessageInitFileIncorrect() As String
        Get
            Return prv_strMessageInitFileIncorrect
        End Get
    End Property
    Public ReadOnly Property MessageCannotGetData() As String
        Get
            Return prv_strMessageCannotGetData
        End Get
    End Property
    ''' <summary>
    ''' The backing constant has no As clause, but a constant takes the type of its literal, so this
    ''' still returns a String.
    ''' </summary>
    Public ReadOnly Property MessageCannotGetDataFromDb() As String
        Get
            Return prv_strMessageCannotGetDataFromDb
        End Get
    End Property
    Public ReadOnly Property MessageCannotRegistData() As String
        Get
            Return prv_strMessageCannotRegistData
        End Get
    End Property
    Public ReadOnly Property MessageCannotDeleteData() As String
        Get
            Return prv_strMessageCannotDeleteData
        End Get
    End Property
    Public ReadOnly Property MessageCannotConnectServer() As String
        Get
            Return prv_strMessageCannotConnectServer
        End Get
    End Property
    Public ReadOnly Property MessageAuthorizationFailed() As String
        Get
            Return prv_strMessageAuthorizationFailed
        End Get
    End Property
    ''' <summary>
    ''' The property name contains Error, but it returns prv_strMessageShpFStatTerm. Search by both
    ''' names when tracing where it is used.
    ''' </summary>
    Public ReadOnly Property MessageShpFStatErrorTerm() As String
        Get
            Return prv_strMessageShpFStatTerm
        End Get
    End Property
    ''' <summary>
    ''' This and MessageAfterContractTerm word the two sides of a contract period. Choosing between
    ''' them is up to the caller, since nothing here checks dates.
    ''' </summary>
    Public ReadOnly Property MessageBeforeContractTerm() As String
        Get
            Return prv_strMessageBeforeContractTerm
        End Get
    End Property
    Public ReadOnly Property MessageAfterContractTerm() As String
        Get
            Return prv_strMessageAfterContractTerm
        End Get
    End Property
    ''' <summary>
    ''' The text holds a vbCrLf, so it shows on two lines, and any single-line display must allow
    ''' for the break.
    ''' </summary>
    Public ReadOnly Property MessageInvalidPort() As String
        Get
            Return prv_strMessageInvalidPort
        End Get
    End Property
    Public ReadOnly Property MessageInvalidQrData() As String
        Get
            Return prv_strMessageInvalidQrData
        End Get
    End Property
    ''' <summary>
    ''' Supplies only the once-a-day notice; this class does no checking of update times.
    ''' </summary>
    Public ReadOnly Property MessageAlreadyUpdated() As String
        Get
            Return prv_strMessageAlreadyUpdated
        End Get
    End Property
    Public ReadOnly Property MessageOverLotteryLastDay() As String
        Get
            Return prv_strMessageOverLotteryLastDay
        End Get
    End Property
    Public ReadOnly Property MessageFailedLottery() As String
        Get
            Return prv_strMessageFailedLottery
        End Get
    End Property
    ''' <summary>
    ''' Every property simply returns its constant, so repeated calls give the same string and no
    ''' property can fail.
    ''' </summary>
    Public ReadOnly Property MessageFailedTransfer() As String
        Get
            Return prv_strMessageFailedTransfer
        End Get
    End Property
End Class
