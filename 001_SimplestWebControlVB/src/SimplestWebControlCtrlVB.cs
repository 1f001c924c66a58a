/*
 * Renders the Text property inside a span element whose inline color style comes from the
 * control's ForeColor.
 */
namespace SimplestWebControlVB
{
  using System.ComponentModel;
  using System.Web.UI;
  using System.Web.UI.WebControls;

  [DefaultProperty("Text"),  ToolboxData("<{0}:SimplestWebControlCtrlVB runat=server></{0}:SimplestWebControlCtrlVB>")]
  public class SimplestWebControlCtrlVB : WebControl
  {
	string _text;

	public SimplestWebControlCtrlVB()
	{
	}

	[Bindable(true), DefaultValue(""), Category("Appearance")]
	public string Text {
	  get{ 
	    return _text;
	  }
	   set{
	    _text = value;
	  }
	}
    
	protected override void Render(HtmlTextWriter output)
	{
	  // The color is written by its known-color name, so a ForeColor of Red gives the style
	  // color:Red.
	  output.AddStyleAttribute("color", ForeColor.ToKnownColor().ToString());
	  output.RenderBeginTag("span");
	  output.Write(Text);
	  output.RenderEndTag();
	}
  }
}
