''' <summary>
''' 旧データ変換の確認(TextBox1 に削除・移行される工種の一覧。はい で変換を続ける)
''' </summary>
Public Class frmOpenFileConf

End Class
