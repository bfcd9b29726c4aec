/*
 * Keeps DragPanel controls arranged in side-by-side columns, lets the user drag them between and
 * within columns, expands one to fill the view, and saves or restores the arrangement as XML.
 * AddDragPanel places a panel in a column and subscribes the three drag events. The moving and
 * moved handlers then re-file the panel among the columns, and the double-click handler moves it
 * in and out of a full-size overlay. Each panel's cindex and pindex mirror its column and slot in
 * the columns collection, and every change ends with ResizeColumns and RecalcIndexes. SaveLayout
 * writes each panel's size, indexes, expanded flag, ListView column widths and chart state.
 * LoadLayout matches those entries by panel name and rebuilds the columns from the indexes it
 * restored.
 */
using System;
using System.Collections;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Collections;
using System.Xml;
using System.IO;
using System.Reflection;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Hosts drag panels arranged in columns and saves or restores their layout.
	/// </summary>
	[Serializable()]
	public class DragPanelLayout : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;

		
		/// <summary>
		/// Ordered columns, each holding its panels in top-to-bottom order; list positions here
		/// must stay in step with each panel's cindex and pindex.
		/// </summary>
		private DragPanelLayoutColumnCollection columns;

		public DragPanelCollection Panels;

		/// <summary>
		/// Overlay that hosts the single expanded panel; null while no panel is expanded.
		/// </summary>
		private Panel expandPanel;

		/// <summary>
		/// Set while dragging to the display origin and the x where a new column would start; reset
		/// to 0 when a drag is dropped or lands over another panel.
		/// </summary>
		int currentDisplayX = 0;
		int currentDrawPOS = 0;

        /// <summary>
        /// Shared by SaveLayout and the traversal helpers; controlNode is the element whose
        /// attributes are written next.
        /// </summary>
        XmlDocument doc;
        XmlNode node;
        XmlNode controlNode;

		public DragPanelLayout()
		{
			this.Panels = new DragPanelCollection();
		
			this.columns = new DragPanelLayoutColumnCollection();
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			// Double buffering with AllPaintingInWmPaint and UserPaint makes all painting go
			// through an off-screen buffer, and Selectable lets the control take focus.
			this.SetStyle(ControlStyles.DoubleBuffer, true);
			this.SetStyle(ControlStyles.Selectable, true);
			this.SetStyle(ControlStyles.UserPaint, true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);


		}


		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(DragPanelLayout));
			this.SuspendLayout();
			// 
			// DragPanelLayout
			// 
			this.AutoScroll = true;
			this.BackColor = System.Drawing.Color.White;
			this.Name = "DragPanelLayout";
			this.Size = new System.Drawing.Size(270, 286);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// index is a column number. If that column does not exist yet, every missing column up to
		/// it is created and the panel goes into the last one. For example, with 1 column and index
		/// 2, columns 1 and 2 are added. Otherwise a panel that still carries a pindex is put back
		/// at that slot in its own cindex column, not in column index. A panel without one is
		/// appended to column index.
		/// </summary>
		public void AddDragPanel(DragPanel panel, int index)
		{
			this.Controls.Add(panel);
			panel.Top = 10;

			panel.DragPanelMoving += new DragPanel.DragPanelMouseEventHandler(panel_DragPanelMoving);
			panel.DragPanelMoved += new DragPanel.DragPanelMouseEventHandler(panel_DragPanelMoved);
			panel.DragPanelDoubleClicked += new DragPanel.DragPanelMouseEventHandler(panel_DragPanelDoubleClicked);

			int cc = columns.Count;
			// True when column index is past the last existing column.
			if (cc<index+1)
			{
				for (int x=cc; x<= index; x++)
				{
					DragPanelLayoutColumn c = new DragPanelLayoutColumn();
					columns.Add(c);
					c.index = x;
					if (x==index)
					{
						// Add returns the slot the panel landed in, which becomes its pindex.
						panel.pindex = c.Panels.Add(panel);
						panel.cindex = c.index;
					}
				}
			}
			else if (panel.pindex>-1)
			{
				// Clamps a stale slot. With 2 panels in the column and pindex 5, pindex becomes 2
				// and the panel is appended.
				if (columns[panel.cindex].Panels.Count<panel.pindex+1)
					panel.pindex = columns[panel.cindex].Panels.Count;
				columns[panel.cindex].Panels.Insert(panel.pindex, panel);
			}
			else
			{
				panel.pindex = columns[index].Panels.Add(panel);
				panel.cindex = index;
			}
			panel.NormalHeight = panel.Height;
			panel.NormalWidth = panel.Width;
			columns.ResizeColumns();
			columns.RecalcIndexes();
		}

		/// <summary>
		/// Re-runs the column sizing and index recalculation after outside changes to the panels.
		/// </summary>
		public void RecalibratePanels()
		{
			columns.ResizeColumns();
			columns.RecalcIndexes();
		}

		/// <summary>
		/// Runs during a drag. It clears all highlights, then selects the other panel under the
		/// dragged panel's top-left corner. If nothing is under it and it sits past x 9, it works
		/// out where a drop would start a column.
		/// </summary>
		private void panel_DragPanelMoving(DragPanel panel)
		{
			panel.BringToFront();
			DragPanel dp = columns.GetPanelAtPoint(new Point(panel.Left,panel.Top), panel);
			
			columns.DeselectPanels();
			if (dp!=null && dp!=panel)
			{
				dp.Selected = true;
				currentDrawPOS = 0;
				currentDisplayX = 0;
			}
			if (dp==null && panel.Left>9)
			{
				DragPanelLayoutColumn dpc = null;
				// A column matches when the panel's left lies within its span, with 10 pixels of
				// slack on the left; the last matching column wins.
				foreach (DragPanelLayoutColumn c in this.columns)
					if(panel.Left>=c.left-10 && panel.Left<=c.left+c.width)
						{dpc = c;}

				
				int tempX = 0;
				if (this.columns.Count > 0) {

					// skip this condition if no columns are defined, otherwise in the virtual column index will arrive as -1
					tempX = dpc == null ? columns[columns.Count-1].left+columns[columns.Count-1].width+10 : dpc.left;
					currentDrawPOS = tempX;
					currentDisplayX = this.DisplayRectangle.Left;
				}
			}
		}

		/// <summary>
		/// Runs on drop and decides between a horizontal move, a vertical reorder, a new column or
		/// a swap with the panel under the drop point.
		/// </summary>
		private void panel_DragPanelMoved(DragPanel panel)
		{
			DragPanel dp = columns.GetPanelAtPoint(new Point(panel.Left,panel.Top), panel);
			DragPanelLayoutColumn pc = null;
			DragPanelLayoutColumn ncol = null;
			int left = panel.Left;
			int right = panel.Right;

			if (this.DisplayRectangle.X<0)
			{
				// DisplayRectangle.X is negative when scrolled, so subtracting it turns control
				// coordinates into layout coordinates. For example, X -100 and left 50 give 150.
				left -= this.DisplayRectangle.X;
				right -= this.DisplayRectangle.X;
			}
			foreach (DragPanelLayoutColumn c in this.columns)
				if(c.Panels.Contains(panel))
					pc = c;

			if (pc!=null)
			{
				int pcLeft = pc.left;
				int pcRight = pc.width+pc.left;
				ncol = pc;
				// check if it is moving horizontally
				if (left < pcLeft || right > pcRight)
				{
					// The panel's edges leave its column's bounds, so unless it is only being
					// resized it is treated as a move to another column.
					if (!panel.IsResizing)
					{
						// its moving horizontally find what column it should be part of
						bool inthere = false;
						foreach (DragPanelLayoutColumn col in this.columns)
						{
							if (left>col.left-10 && left<col.width+col.left)
							{
								int destinationPosition = -1;
								// found the col
								foreach (DragPanel newnp in col.Panels)
								{
									// DisplayRectangle.Bottom is subtracted on both sides and
									// cancels, so this takes the slot after the last panel whose
									// bottom is above the dropped panel's top.
									if (newnp.Bottom-this.DisplayRectangle.Bottom<panel.Top-this.DisplayRectangle.Bottom)
										destinationPosition = col.Panels.IndexOf(newnp)+1;
								}
								// The panel leaves its old column before insertion, so a
								// same-column target can now be past the end and is clamped below.
								pc.Panels.Remove(panel);
								// No panel lies above the drop point. A panel that was first stays
								// first; any other is appended at the end.
								if (destinationPosition==-1&&panel.pindex==0)
									destinationPosition = 0;
								panel.pindex=-1;
								panel.cindex=-1;
								if (destinationPosition>-1)
								{
									if (col==pc)
									{
										if (destinationPosition>pc.Panels.Count)
											destinationPosition = pc.Panels.Count;
										pc.Panels.Insert(destinationPosition, panel);
										panel.pindex=destinationPosition;
										panel.cindex=pc.index;
									}
									else
									{
										col.Panels.Insert(destinationPosition, panel);
										panel.pindex=destinationPosition;
										panel.cindex=col.index;
									}
								}
								else
								{
									if (col==pc)
									{
										panel.pindex = pc.Panels.Add(panel);
										panel.cindex=pc.index;
									}
									else
									{
										panel.pindex = col.Panels.Add(panel);
										panel.cindex=col.index;
									}
								}
								ncol = col;
								inthere=true;
								break;
							}

						}
						// No column matched. If the drop is past x 9, not over another panel and
						// outside its own column, the panel gets a new column at the end.
						if (!inthere && left >9 && dp==null)
						{
							if (left > pcLeft && left < pcRight)
							{
							}
							else
							{
								pc.Panels.Remove(panel);

								DragPanelLayoutColumn dc = new DragPanelLayoutColumn();
								// Add returns the new column's position, which is used as its
								// index.
								dc.index = this.columns.Add(dc);
								panel.pindex = dc.Panels.Add(panel);
								panel.cindex = dc.index;
								ncol = dc;
							}
						}
					}
				}
				// The panel stayed inside its column, so it is reordered within it. For example,
				// in [A,B,C,D] with B.Bottom 200 and C.Bottom 250, dropping A with top 260 gives
				// 2, and the result is [B,C,A,D]. A result of 0 leaves the order unchanged.
				if (!panel.IsResizing && !(left < pcLeft || right > pcRight))
				{
					// moving vertically, find where in the column it should be part of
					int destinationPosition = 0;
					foreach (DragPanel newnp in pc.Panels)
					{
						if (newnp.Bottom-this.DisplayRectangle.Bottom<panel.Top-this.DisplayRectangle.Bottom)
							destinationPosition = pc.Panels.IndexOf(newnp);
					}
					if (destinationPosition>0)
					{
						pc.Panels.Remove(panel);
						pc.Panels.Insert(destinationPosition, panel);
						panel.pindex=destinationPosition;
						panel.cindex=pc.index;
					}
				}
				// A resize ends here, so the new size becomes the panel's normal size.
				if (panel.IsResizing)
				{
					panel.NormalWidth= panel.Width;
					panel.NormalHeight= panel.Height;
				}
				// A column left empty by the move is dropped.
				if (pc.Panels.Count == 0)
				{
					this.columns.Remove(pc);
				}
				this.columns.ResizeColumns();
				this.columns.DeselectPanels();
				if (dp != null)
				{
					// Dropped onto another panel, the dragged panel takes that panel's slot in the
					// column it ended up in.
					int newpos = dp.pindex;
					if (newpos>-1)
					{
						ncol.Panels.RemoveAt(ncol.Panels.IndexOf(panel));
						ncol.Panels.Insert(newpos, panel);
						panel.pindex = newpos;
						panel.cindex = ncol.index;
					}
					ncol.Panels.RepositionPanels();
				}

			}
			columns.RecalcIndexes();
			currentDrawPOS = 0;
			currentDisplayX = 0;

			this.Refresh();
		}

		/// <summary>
		/// Toggles expansion. Collapsing removes the overlay and re-adds the panel to its column.
		/// Expanding collapses any other expanded panel and moves this one into a new overlay the
		/// size of the display area.
		/// </summary>
		private void panel_DragPanelDoubleClicked(DragPanel panel)
		{
			columns.DeselectPanels();
			if (panel.Expanded)
			{
				if (expandPanel != null)
				{
					this.Controls.Remove(expandPanel);
					expandPanel.Controls.Clear();
					expandPanel.Visible = false;
					expandPanel = null;

					// AddDragPanel below subscribes these handlers again, so they are removed
					// first to avoid each event being handled twice.
					panel.DragPanelMoving -= new DragPanel.DragPanelMouseEventHandler(panel_DragPanelMoving);
					panel.DragPanelMoved -= new DragPanel.DragPanelMouseEventHandler(panel_DragPanelMoved);
					panel.DragPanelDoubleClicked -= new DragPanel.DragPanelMouseEventHandler(panel_DragPanelDoubleClicked);
				}

				panel.Contrast();
				// The panel kept its cindex and pindex while expanded, so AddDragPanel puts it
				// back in its earlier slot.
				AddDragPanel(panel, panel.cindex);
				columns.RecalcIndexes();
			}
			else
			{
				columns.RecalcIndexes();
				foreach (DragPanelLayoutColumn col in columns)
				{
					foreach (DragPanel dp in col.Panels)
					{
						if (dp.Expanded)
						{
							dp.Contrast();
						}
					}
				}

				// The panel is taken out of both the control tree and its column list. Its indexes
				// are left untouched so collapsing can restore its place.
				this.Controls.Remove(panel);
				int position = 0;
				foreach (DragPanelLayoutColumn col in columns)
				{
					position = col.Panels.IndexOf(panel);
					if (position > -1)
					{
						col.Panels.RemoveAt(position);
						break;
					}
				}

				expandPanel = new Panel();
				expandPanel.Left = 0;
				expandPanel.Top = 0;
				expandPanel.Width = this.DisplayRectangle.Width;
				expandPanel.Height = this.DisplayRectangle.Height;
				expandPanel.Controls.Add(panel);
				this.Controls.Add(expandPanel);
				expandPanel.BringToFront();
				// When the content is larger than the control, the expanded size is reduced by 18
				// in width and 50 in height.
				panel.Expand((this.DisplayRectangle.Width>this.Width ? this.Width-18 : this.Width), (this.DisplayRectangle.Height>this.Height ? this.Height-50 : this.Height));
			}
		}


		#region saving layout

		// Walks a control and its named children, writing each as an element with its property values.
		
		private Control TraverseControls(Control c)
        {
			// A named control gets its own element under the root only when no element is open
			// yet.
			if (controlNode==null && !c.Name.Equals(""))
			{
				this.controlNode = this.node.AppendChild(doc.CreateElement(c.Name));
				this.PrintProperties(c);
			}
			foreach (System.Windows.Forms.Control child in c.Controls)
			{
				if (!child.Name.Equals(""))
				{
					// Each named child is nested under the current element, and its recursion
					// steps back up to the parent before the next sibling.
					this.controlNode = this.controlNode.AppendChild(doc.CreateElement(child.Name));
					this.PrintProperties(child);
					this.TraverseControls(child);
				}
			}
			if (doc.GetElementsByTagName(c.Name) == null)
			{
				this.controlNode = this.node.AppendChild(doc.CreateElement(c.Name));
				this.PrintProperties(c);
			}
			// Moves back up one level so the caller's next child is appended at the right depth.
			if (this.controlNode.ParentNode != null)
				this.controlNode = this.controlNode.ParentNode;
			return c;
        }

		// Writes every writable value-type property of the control as an attribute of the current node.

		private void PrintProperties(Control c)
        {
			object value = null;

			PropertyInfo[] ControlProperties = c.GetType().GetProperties();
			foreach (PropertyInfo p in ControlProperties)
                
			{
				// Only writable value-type properties are written. A getter that throws is
				// reported on the console and skipped, so one failing property doesn't stop the
				// rest.
				if (p.CanWrite && p.PropertyType.IsValueType)
				{
					try
					{
						value = p.GetValue(c,null);
						this.controlNode.Attributes.Append(doc.CreateAttribute(p.Name)).Value = value==null ? "" : value.ToString();
					}
					catch (Exception e)
					{
						Console.WriteLine(e.Message);
					}
				}
			}
        }

		public XmlDocument SaveLayout() 
        {
			// Builds a TodayConfig document with one DragPanel element per panel, in column order
			// and then slot order.
			doc = new XmlDocument();
			doc.AppendChild(doc.CreateProcessingInstruction("xml", "version='1.0' encoding='UTF-8'"));
			node = doc.AppendChild(doc.CreateElement("TodayConfig"));

            Form p = this.ParentForm;
            
            foreach (DragPanelLayoutColumn col in columns)
            {
                foreach (DragPanel dp in col.Panels)
                {
					int currentCIndex = dp.cindex;
					int currentPIndex = dp.pindex;
                    this.controlNode = node.AppendChild(doc.CreateElement("DragPanel"));
                    this.controlNode.Attributes.Append(doc.CreateAttribute("Height")).Value = dp.Height.ToString();
                    this.controlNode.Attributes.Append(doc.CreateAttribute("Width")).Value = dp.Width.ToString();
                    this.controlNode.Attributes.Append(doc.CreateAttribute("cindex")).Value = currentCIndex.ToString();
                    this.controlNode.Attributes.Append(doc.CreateAttribute("Expanded")).Value = dp.Expanded.ToString();
                    this.controlNode.Attributes.Append(doc.CreateAttribute("Name")).Value = dp.Name;
					this.controlNode.Attributes.Append(doc.CreateAttribute("pindex")).Value = currentPIndex.ToString();
					
					// ListView column headers are written in column order, because ApplySettings
					// reads widths back by header index.
					for (int i=0; i <=dp.Controls.Count-1; i++)
					{
						if (dp.Controls[i] is System.Windows.Forms.ListView)
						{
							ListView lv = (ListView)dp.Controls[i];
							XmlNode lNode = this.controlNode.AppendChild(doc.CreateElement("ListView"));
							foreach (ColumnHeader ch in lv.Columns)
							{
								XmlNode child = lNode.AppendChild(doc.CreateElement("ColumnHeader"));
								child.Attributes.Append(doc.CreateAttribute("Caption")).Value = ch.Text;
								child.Attributes.Append(doc.CreateAttribute("Width")).Value = ch.Width.ToString();
							}
						}

						if (dp.Controls[i] is Dundas.Charting.WinControl.Chart)
						{
							Dundas.Charting.WinControl.Chart chart;
							chart = (Dundas.Charting.WinControl.Chart)dp.Controls[i];
							StringWriter theWriter = new StringWriter();
							XmlTextWriter xw = new XmlTextWriter(theWriter);
							// The chart's own serializer writes to a string, which is read back
							// with the XML declaration skipped to get the chart's outer XML.
							chart.Serializer.Save(xw);
							Console.WriteLine(theWriter.GetStringBuilder().ToString());
							StringReader s = new StringReader(theWriter.GetStringBuilder().ToString());
							XmlTextReader mmr = new XmlTextReader(s);
							Console.Write(theWriter.GetStringBuilder().ToString());
							mmr.WhitespaceHandling = WhitespaceHandling.None;
							ArrayList xmlNodes = new ArrayList();
							string outerxml = "";
							while (mmr.Read())
							{
								if (mmr.NodeType != XmlNodeType.XmlDeclaration)
								{
									outerxml = mmr.ReadOuterXml();
								}
							}
							if (!outerxml.Equals(""))
							{
								XmlDocumentFragment xmlDocFragment = doc.CreateDocumentFragment();
								XmlNode child;
								child = doc.CreateDocumentFragment();
								// Setting InnerText stores the chart XML as escaped text inside
								// the DragPanel element, and ApplySettings reads it back from that
								// element's InnerText.
								xmlDocFragment.InnerText = outerxml;
								controlNode.AppendChild(xmlDocFragment);
							}
						}
					}
                }
            }

            return doc;        
        }

        #endregion

        #region loading layout


        /// <summary>
        /// Expects a document in the shape SaveLayout produces; only panels already in the columns
        /// are matched.
        /// </summary>
        public void LoadLayout(XmlDocument doc)
        {
            ApplySettings(doc.DocumentElement);
        }

        #region apply settings

        // Apply the retrieved XMLNode values to all controls of their specified type

        private void ApplySettings(XmlNode node)
        {
            XmlNodeList children = node.ChildNodes;

            
			for (int i = 0; i < children.Count; i++)
			{
                foreach (DragPanelLayoutColumn col in columns)
				{
					foreach (DragPanel dp in col.Panels)
					{
						// Entries are matched to existing panels by Name, and each must carry the
						// Name, Height, Width, cindex, Expanded and pindex attributes.
						if (dp.Name.Equals(children[i].Attributes["Name"].Value))
						{
							dp.Height = (int.Parse(children[i].Attributes["Height"].Value));
							dp.Width = (int.Parse(children[i].Attributes["Width"].Value));
							dp.NormalHeight = dp.Height;
							dp.NormalWidth = dp.Width;
							dp.cindex = int.Parse(children[i].Attributes["cindex"].Value);
							if (bool.Parse(children[i].Attributes["Expanded"].Value))
							{
								dp.Expand((this.DisplayRectangle.Width>this.Width ? this.Width-18 : this.Width), (this.DisplayRectangle.Height>this.Height ? this.Height-50 : this.Height));
							}

							dp.pindex = int.Parse(children[i].Attributes["pindex"].Value);
							dp.Refresh();
							if (children[i].HasChildNodes)
							{
								// Takes the first child element as the ListView node, and its
								// children as headers in the same order as the list's columns.
								XmlNodeList childChildren = children[i].ChildNodes[0].ChildNodes;
								for (int y=0; y <=dp.Controls.Count-1; y++)
								{
									if (dp.Controls[y]  is ListView)
									{
										ListView lv = (ListView)dp.Controls[y];
										foreach (ColumnHeader ch in lv.Columns)
										{
											// Apply the retrieved XMLNode values to the specified control's properties
											ch.Width = int.Parse(childChildren.Item(ch.Index).Attributes["Width"].Value);
										}
									}

									if (dp.Controls[y] is Dundas.Charting.WinControl.Chart)
									{
										Dundas.Charting.WinControl.Chart chart;
										chart = (Dundas.Charting.WinControl.Chart)dp.Controls[y];
										string s = children[i].InnerText;
										StringReader g = new StringReader(s);
										chart.Serializer.Load(g);
									}
								}
							}
						}
					}
				}
			}

            // The columns are rebuilt from scratch using the cindex and pindex just restored on
            // each panel.
            foreach (DragPanelLayoutColumn col in columns)
            {
                col.Panels.Clear();
            }
            columns.Clear();
            foreach (Control ctl in this.Controls)
            {
                DragPanel dp = ctl as DragPanel;
                if (dp == null)
                    continue;
                // Adds columns up to the panel's cindex. For example, cindex 3 with 1 column adds
                // columns 1, 2 and 3.
                if (dp.cindex >= columns.Count)
                {
                    int cc = columns.Count;
                    for (int colcount = cc; colcount <= dp.cindex; colcount++)
                    {
                        DragPanelLayoutColumn dpc = new DragPanelLayoutColumn();
                        dpc.index = columns.Add(dpc);
                    }
                }

                int pc = columns[dp.cindex].Panels.Count;

                // Null placeholders allow inserting past the current end. For example, pindex 2 in
                // an empty column gives [null, null, P].
                if (dp.pindex > pc)    // fill colmn panels with null values, inserting panels directly
                {
                    for (int pcount = pc; pcount < dp.pindex; pcount++)
                        columns[dp.cindex].Panels.Add(null);
                }
                columns[dp.cindex].Panels.Insert(dp.pindex, dp);
               
            }

            foreach (DragPanelLayoutColumn col in columns)
            {
                int count = col.Panels.Count;
                // Calling Remove(null) once per original entry is enough to clear every
                // placeholder, leaving panels in their relative order.
                for (int i = 0; i < count; i++)
                {
                    col.Panels.Remove(null);
                }
            }
            columns.RecalcIndexes();
            columns.ResizeColumns();
        }


        #endregion

        #endregion
		/// <summary>
		/// Removes the named panel from whichever control hosts it and from its column. The break
		/// ends only the inner loop, so the other columns are still checked.
		/// </summary>
		public void RemovePanel(string panelName)
		{
			foreach (DragPanelLayoutColumn col in columns)
			{
				foreach (DragPanel dp in col.Panels)
				{
					if (dp.Name.Equals(panelName))
					{
						dp.Parent.Controls.Remove(dp);
						col.Panels.Remove(dp);
						break;
					}
				}
			}
			this.RecalibratePanels();
		}
	}
}
