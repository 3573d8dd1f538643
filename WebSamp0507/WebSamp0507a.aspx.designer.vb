Partial Public Class WebSamp0507a

    '''<summary>
    '''txtISBN コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtISBN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtName コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtPrice コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtPrice As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''chkISBN コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkISBN As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkPrice コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkPrice As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''chkName コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkName As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cboPrice コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cboPrice As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkPage コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkPage As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cboPage コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cboPage As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkSalesDate コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkSalesDate As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''cmdOK コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cmdOK As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''cmdCancel コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cmdCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''txtSalesDate コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtSalesDate As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtPage コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtPage As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtAuthor コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents txtAuthor As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''cboSalesDate コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents cboSalesDate As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkAuthor コントロール。
    '''</summary>
    '''<remarks>
    '''自動生成されたフィールド。
    '''変更するには、フィールドの宣言をデザイナのコード ファイルからコード ビハインド ファイルに移動します。
    '''</remarks>
    Protected WithEvents chkAuthor As Global.System.Web.UI.WebControls.CheckBox
End Class
