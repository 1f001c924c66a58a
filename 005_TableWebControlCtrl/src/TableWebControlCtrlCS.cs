/*
 * Renders a bordered HTML table of Rows by Columns cells, each labelled like "R2C3" and wired to
 * post that label back when clicked. On postback, RaisePostBackEvent parses the label into a row
 * and column, notifies TableCellClicked subscribers and stores the pair in view state, so the next
 * Render paints that cell green.
 */
using System;
using System.ComponentModel;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace TableWebControlCtrl
{
	/// <summary>
	/// Server control TableWebControlCtrl.
	/// </summary>
	[
	ToolboxData("<{0}:TableWebControlCtrlCS runat=server></{0}:TableWebControlCtrlCS>"),
	DefaultProperty("Text")
	]
	public class TableWebControlCtrlCS : WebControl, IPostBackEventHandler
	{
		/// <summary>
		/// Fallback sizes, used while view state holds no "Rows" or "Columns" entry.
		/// </summary>
		int m_Rows;
		int m_Columns;
	
		public TableWebControlCtrlCS()
		{
			// Rendering counts rows and columns from 1, so -1 matches no cell and nothing is
			// highlighted until a click arrives.
			ViewState.Add("SelectedRow",-1);
			ViewState.Add("SelectedColumn",-1);
			m_Rows = 3;
			m_Columns = 3;
		}
		protected override void Render (HtmlTextWriter output)
		{
			int selectedRow = Convert.ToInt32(ViewState["SelectedRow"]);
			int selectedColumn = Convert.ToInt32(ViewState["SelectedColumn"]);
			output.AddAttribute("Border","2");
			output.RenderBeginTag("Table");
			for (int rowCount=1; rowCount <=Rows; rowCount++)
			{
				output.RenderBeginTag("TR");
				for (int columnCount=1; columnCount <=Columns; columnCount++)
				{
					string str = "R" + rowCount.ToString() + "C" + columnCount.ToString();
					// Attributes added before RenderBeginTag attach to that tag, so each TD gets
					// its own click handler carrying its own label.
					output.AddAttribute("onClick",Page.GetPostBackEventReference(this,str));
					if (rowCount == selectedRow && columnCount == selectedColumn) output.AddStyleAttribute("background-color","green");
					output.RenderBeginTag("TD");
					output.Write(str);
					output.RenderEndTag();
				}
				output.RenderEndTag();
			}
			output.RenderEndTag();
		}

	
		public delegate void TableCellClickedHandler(int row, int column);

		private TableCellClickedHandler TableCellClickedEvent;
		
		public int Rows
		{
			get { return ViewState["Rows"] == null ? m_Rows : (int)ViewState["Rows"]; }
			set { ViewState["Rows"] = value; }
		}

		public int Columns
		{
			get { return ViewState["Columns"] == null ? m_Columns : (int)ViewState["Columns"]; }
			set { ViewState["Columns"] = value; }
		}

		public event TableCellClickedHandler TableCellClicked
		{				    
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add   { TableCellClickedEvent += value; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove{ TableCellClickedEvent -= value; }
		}
		public void RaisePostBackEvent(string eventArgument)
		{
			int row;
			int column;
			// For "R12C4", i is 3, so column parses "4" and row parses the two characters "12".
			int i = eventArgument.IndexOf("C");
			column = Convert.ToInt32(eventArgument.Substring(i+1));
			row = Convert.ToInt32(eventArgument.Substring(1,i-1));
			if (TableCellClickedEvent != null) TableCellClickedEvent(row, column);
			// Saved here so the following Render highlights the clicked cell.
			ViewState["SelectedRow"] = row;
			ViewState["SelectedColumn"] = column;
		}

	}
}
