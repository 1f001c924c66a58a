/*
 * A minimal ASP.NET server control that holds a text value and renders it inside a span, with the
 * span's inline color taken from the control's foreground color.
 */
using System.ComponentModel;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace SimplestWebControlVB
{
    [DefaultProperty("Text")]
    [ToolboxData("<{0}:SimplestWebControlVB runat=server></{0}:SimplestWebControlVB>")]
    public class SimplestWebControlVB : WebControl
    {
        string _text;

        public SimplestWebControlVB()
        {
        }

        [Bindable(true)]
        [Category("Appearance")]
        [DefaultValue("")]
        public string Text
        {
            get {
                return _text;
            }
            set {
                _text = value;
            }
        }

        protected override void Render(HtmlTextWriter output)
        {
            // The style uses the known-color name, so a ForeColor of Color.Red gives the style
            // color:Red.
            output.AddStyleAttribute("color", this.ForeColor.ToKnownColor().ToString());
            output.RenderBeginTag("span");
            output.Write(Text);
            output.RenderEndTag();
        }
    }
}
