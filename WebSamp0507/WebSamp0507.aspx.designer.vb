Partial Public Class WebSamp0507

    '''<summary>
    '''cmdSearch コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cmdSearch As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''dgrdList コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents dgrdList As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''lblMessage コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents lblMessage As Global.System.Web.UI.WebControls.Label
End Class
