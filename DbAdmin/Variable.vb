''' <summary>
''' Values shared by the whole program: the editor font and the folder that editors save to.
''' MainForm reads them from Config.xml at start and writes them back on close.
''' </summary>
Public Class Variable

    ''' <summary>
    ''' SQL エディタのフォント (Nothing のときはデザイナのフォント)
    ''' </summary>
    Public Shared SqlTextFont As Font

    ''' <summary>
    ''' 保存先フォルダ
    ''' </summary>
    Public Shared SavePath As String

End Class
