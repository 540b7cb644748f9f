Module basPass

    'ライセンス情報（frmMain_Load が設定し、frmKaniPass が intUserComplet を決める）
    Public intFreeDay As Integer            '試用日数
    Public strProductID1 As String = ""
    Public strProductID2 As String = ""
    Public intPassHoushiki As Integer
    Public strMemberHP As String = ""       'パス購入ページ
    ' -1: 試用期間終了（プログラム終了）, 0: 試用中, 1: 登録済み
    Public intUserComplet As Integer
    Public intDedbugMode As Integer
    Public strStartUpCommand As String = ""

End Module
