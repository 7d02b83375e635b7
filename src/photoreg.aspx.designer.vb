Option Strict On
Option Explicit On

Partial Public Class photoreg

    '''<summary>
    '''Lbydhname 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Lbydhname As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropDownList6 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents DropDownList6 As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Button3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button4 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button7 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button7 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Button1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextBox1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Button5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button5 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label3 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''txtminnum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtminnum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtmaxnum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtmaxnum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBox5 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents TextBox5 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''wmtxtminnum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents wmtxtminnum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''wmtxtmaxnum 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents wmtxtmaxnum As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtzuindex1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents txtzuindex1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Lbltype 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Lbltype As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''LinkButton2 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents LinkButton2 As Global.System.Web.UI.WebControls.LinkButton

    '''<summary>
    '''GridView1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents GridView1 As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''form1 控件。
    '''</summary>
    '''<remarks>
    '''自动生成。
    '''修改它将需要将控件声明从设计器文件
    '''移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
End Class
