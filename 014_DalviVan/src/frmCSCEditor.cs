/*
 * Hosts a ChartFX bar chart as an editor for CSC files, adding its own file commands to the
 * chart's toolbar. The constructor builds the designer controls and then points m_chart1 at the
 * chart, subscribing to its UserCommand event. On load, a blank strCSCFileName selects the default
 * layout; otherwise the session layout is used. Both paths call CustomizeMenuBarTooBar, which
 * trims built-in menu and toolbar entries and adds four commands keyed by II_COMMAND.
 * chart1_UserCommand routes clicks on those commands to open, save, session save or close, and
 * strCSCFileName carries the chosen file between them.
 */
using System;
using System.Windows.Forms;
using CSCFile;
using System.Runtime.Serialization;
namespace DalviVan
{
	/// <summary>
	/// Summary description for frmCSCEditor.
	/// </summary>
	[Serializable]
	public class frmCSCEditor : System.Windows.Forms.Form,ISerializable
	{
		/// <summary>
		/// Null or blank means a new file. The open and save dialogs set it, and later saves write
		/// to it without prompting.
		/// </summary>
		public string strCSCFileName;
		/// <summary>
		/// Passed only by SaveCSCFileForThisSession. The other CSC calls pass an empty string in
		/// this position.
		/// </summary>
		public string strAliasName;
		public string strChartTitle;
		public int intPointsNumber;
		public int intSeriesNumber;
		public string[] strarrLengendText;
		public string[] strarrAxisXLabel;
		public double[,] dblarrValues;
		public int lngLeft;
		public int lngTop;
		public int lngWidth;
		public int lngHeight;
		///
		/// Required designer variable.
		///
		private System.ComponentModel.Container components = null;


		
		/// <summary>
		/// After MyInit this is the same instance as chart1, and all later code works through it.
		/// </summary>
		private ChartFX.WinForms.Chart m_chart1;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.PictureBox pictureBox2;
		private ChartFX.WinForms.Chart chart1;
		/// <summary>
		/// These values serve as the ChartFX command IDs. They are used when the commands are
		/// added, when ToolBar.Commands is indexed, and in the chart1_UserCommand switch.
		/// </summary>
		private enum II_COMMAND {
			OPEN_CSC_FILE = 0,
			SAVE_CSC_FILE = 1,
			SAVE_FOR_THIS_SESSION_ONLY = 2,
			EXIT = 3
		}

		/// <summary>
		/// InitializeComponent must run first, because MyInit reads chart1, which is null until
		/// InitializeComponent creates it.
		/// </summary>
		public frmCSCEditor()
		{
			InitializeComponent();
			MyInit();
		}

	
		///
		/// Clean up any resources being used.
		///
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#region Windows Form Designer generated code
		///
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		///
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCSCEditor));
			ChartFX.WinForms.Adornments.SolidBackground solidBackground1 = new ChartFX.WinForms.Adornments.SolidBackground();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.pictureBox2 = new System.Windows.Forms.PictureBox();
			this.chart1 = new ChartFX.WinForms.Chart();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.chart1)).BeginInit();
			this.SuspendLayout();
			// 
			// pictureBox1
			// 
			this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
			this.pictureBox1.Location = new System.Drawing.Point(576, 392);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(16, 16);
			this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pictureBox1.TabIndex = 1;
			this.pictureBox1.TabStop = false;
			this.pictureBox1.Visible = false;
			// 
			// pictureBox2
			// 
			this.pictureBox2.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox2.Image")));
			this.pictureBox2.Location = new System.Drawing.Point(600, 392);
			this.pictureBox2.Name = "pictureBox2";
			this.pictureBox2.Size = new System.Drawing.Size(16, 16);
			this.pictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
			this.pictureBox2.TabIndex = 2;
			this.pictureBox2.TabStop = false;
			this.pictureBox2.Visible = false;
			// 
			// chart1
			// 
			this.chart1.AllSeries.Gallery = ChartFX.WinForms.Gallery.Bar;
			solidBackground1.AssemblyName = "ChartFX.WinForms.Adornments";
			this.chart1.Background = solidBackground1;
			this.chart1.Border = new ChartFX.WinForms.Adornments.SimpleBorder(ChartFX.WinForms.Adornments.SimpleBorderType.Color, System.Drawing.SystemColors.ControlDark);
			this.chart1.LegendBox.Dock = ChartFX.WinForms.DockArea.Top;
			this.chart1.Location = new System.Drawing.Point(71, 42);
			this.chart1.Name = "chart1";
			this.chart1.Palette = "ChartFX6.Windows";
			this.chart1.RandomData.Series = 4;
			this.chart1.Size = new System.Drawing.Size(322, 242);
			this.chart1.TabIndex = 3;
			// 
			// frmCSCEditor
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(530, 336);
			this.ControlBox = false;
			this.Controls.Add(this.chart1);
			this.Controls.Add(this.pictureBox2);
			this.Controls.Add(this.pictureBox1);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmCSCEditor";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "CSC Editor";
			this.Load += new System.EventHandler(this.frmCSCEditor_Load);
			((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.chart1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		private void MyInit()
		{
			m_chart1 = chart1;
			m_chart1.UserCommand += chart1_UserCommand;
			m_chart1.ShouldSerializeSeries();
		}


		/// <summary>
		/// Adds only the chart, under the key "chart1". None of the public fields are written.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext ctxt)
		{
			info.AddValue("chart1",m_chart1,typeof(ChartFX.WinForms.Chart));
		}
		/// <summary>
		/// Whitespace-only names count as new: "  " trims to length 0 and returns true.
		/// </summary>
		private bool IsNewCSCFile()
		{
			if (strCSCFileName==null || strCSCFileName.Trim().Length == 0){
				return true;
			}else{
				return false;
			}
		}

		/// <summary>
		/// Unlike ShowDefault_Load, this branch leaves the legend, 3D settings and form width as
		/// designed, and passes true so that Open is disabled.
		/// </summary>
		private void frmCSCEditor_Load(object sender, System.EventArgs e)
		{
			if (IsNewCSCFile()){
				ShowDefault_Load();
			}else{
				//Show toolbar in design time
				this.m_chart1.ToolBar.Visible=true;
				// Each visible bar adds its height to the chart so the plot area is not squeezed.
				this.m_chart1.Height += this.m_chart1.ToolBar.Height;
				this.m_chart1.Top -= this.m_chart1.ToolBar.Height;
				//Show menubar in design time
				this.m_chart1.MenuBar.Visible=true;
				this.m_chart1.Height += this.m_chart1.MenuBar.Height;
				this.m_chart1.Top -= this.m_chart1.MenuBar.Height;
				//Make room for additional menus "Edit Mode" and "Mouse Behaviors"
				this.m_chart1.Height += 23;
				this.m_chart1.Top += 23;
				m_chart1.Left = 0;
				m_chart1.Top = 0;
				//the whole items + title bar's Height is 33
				this.Height = this.m_chart1.Height + 33;

				// Must run after both bars are made visible, because the customizing steps only
				// run for visible bars.
				CustomizeMenuBarTooBar(true);//toolbar,and menubar in session --part 1 of 2

			}
		}
		/// <summary>
		/// The chart grows by toolbar height plus menubar height plus 23. For example, with the
		/// designer's 242 the form height becomes that total plus 33.
		/// </summary>
		private void ShowDefault_Load(){
			//Show toolbar in design time
			this.m_chart1.ToolBar.Visible=true;
			this.m_chart1.Height += this.m_chart1.ToolBar.Height;				
			//Show menubar in design time
			this.m_chart1.MenuBar.Visible=true;
			this.m_chart1.Height += this.m_chart1.MenuBar.Height;
			//Show LegendBox in design time
			this.m_chart1.LegendBox.Visible=true;
			//Make room for additional menus "Edit Mode" and "Mouse Behaviors"
			this.m_chart1.Height += 23;
			this.m_chart1.View3D.Enabled=true;
			this.m_chart1.View3D.Cluster=true; 
			// Turns on clustered 3D cuboid bars for a new file.
			this.m_chart1.View3D.BoxThickness=2; //makes the bottom border of the box divider thicker;
			//i did not use surface command because the bar chart,I want chart style only
			this.m_chart1.AllSeries.BarShape=ChartFX.WinForms.BarShape.Cuboids; //type of bar chart

			m_chart1.Left = 0;
			m_chart1.Top = 0;
			//the whole items + title bar's Height is 33
			this.Width  = this.m_chart1.Width;
			this.Height = this.m_chart1.Height + 33;

			CustomizeMenuBarTooBar(false);//toolbar,and menubar in session --part 1 of 2
		}

		private void CustomizeMenuBarTooBar(bool IsInSession)
		{
			
			//     Remove unnecessary items in the menu bar
			if(this.m_chart1.MenuBar.Visible==true){
				// The sub-commands are removed in the order 2, 1, 0, so each removal leaves the
				// lower indices still in place.
				this.m_chart1.MenuBar.RemoveAt(4); //Wndow -> App.Root.Wndow
				this.m_chart1.MenuBar.Commands[29470].SubCommands.RemoveAt(2);//Tiling
				this.m_chart1.MenuBar.Commands[29470].SubCommands.RemoveAt(1);
				this.m_chart1.MenuBar.Commands[29470].SubCommands.RemoveAt(0);
			}


			//   Customizing Toolbar and its Menubar
			if(this.m_chart1.ToolBar.Visible==true){

				// After the Open button at index 0 is removed, the sub-commands are removed at 2
				// and then 0, so the first removal does not shift the second.
				this.m_chart1.ToolBar.RemoveAt(0); //remove Open
				this.m_chart1.ToolBar.Commands[29458].SubCommands.RemoveAt(2); //Format -> Run Time
				this.m_chart1.ToolBar.Commands[29458].SubCommands.RemoveAt(0);  //Format )> Format Whole Chart
				
				//variable for SubMenu Bar added
				ChartFX.WinForms.CommandCollection commands = this.m_chart1.Commands;
				//CscFile
				ChartFX.WinForms.Command command = new ChartFX.WinForms.Command((int)II_COMMAND.OPEN_CSC_FILE);  //1
				command.Text = "Open CSC File";
				// Image indices 0 and 1 refer to images already in the chart's command image list.
				// The other two commands append the images held by the hidden picture boxes.
				command.ImageIndex = 0;
				commands.Add(command);


				command = new ChartFX.WinForms.Command((int)II_COMMAND.SAVE_CSC_FILE); //2
				command.Text = "Save CSC File";
				command.ImageIndex = 1;
				commands.Add(command);

				command = new ChartFX.WinForms.Command((int)II_COMMAND.SAVE_FOR_THIS_SESSION_ONLY); //*3
				command.Text = "Save For This Session Only";
				command.ImageIndex = this.m_chart1.Commands.AppendImage(pictureBox1.Image);
				commands.Add(command);

				command = new ChartFX.WinForms.Command((int)II_COMMAND.EXIT); //*4
				command.Text = "Exit";
				command.ImageIndex = this.m_chart1.Commands.AppendImage(pictureBox2.Image);
				commands.Add(command);



				//     Display "CSCFileMenu" and tool item separator 
				//         on the toolbar
				this.m_chart1.ToolBar.Insert(0,new ChartFX.WinForms.ToolBarItem((int)II_COMMAND.OPEN_CSC_FILE));
				this.m_chart1.ToolBar.Insert(1,new ChartFX.WinForms.ToolBarItem((int)II_COMMAND.SAVE_CSC_FILE));
				this.m_chart1.ToolBar.Insert(2,new ChartFX.WinForms.ToolBarItem((int)II_COMMAND.SAVE_FOR_THIS_SESSION_ONLY));
				// Adds a separator after the three file buttons. The positions 24 and 25 below
				// count the four items inserted here.
				this.m_chart1.ToolBar.Insert(3,new ChartFX.WinForms.ToolBarItem());//***
				//Separator for "Exiting the Current Session and Save"
				this.m_chart1.ToolBar.Insert(24,new ChartFX.WinForms.ToolBarItem());

				this.m_chart1.ToolBar.Insert(25,new ChartFX.WinForms.ToolBarItem((int)II_COMMAND.EXIT));

				// Save For This Session Only is unavailable for a new file. An existing file
				// instead cannot open another file.
				if (IsInSession==false){
					// Commands are looked up by the II_COMMAND value each was added under.
					this.m_chart1.ToolBar.Commands[(int)II_COMMAND.SAVE_FOR_THIS_SESSION_ONLY].Enabled=false; //SAVE_FOR_THIS_SESSION_ONLY = 2
					this.m_chart1.ToolBar.Commands[(int)II_COMMAND.OPEN_CSC_FILE].Enabled=true;  //OPEN_CSC_FILE = 0
				}else{
					this.m_chart1.ToolBar.Commands[(int)II_COMMAND.OPEN_CSC_FILE].Enabled=false; //OPEN_CSC_FILE = 0
				}

			}

		}

		private void chart1_UserCommand(object sender, ChartFX.WinForms.CommandUIEventArgs e)
		{
			// Any other command ID matches no case, and this handler does nothing with it.
			switch(e.CommandId){
				case (int)II_COMMAND.OPEN_CSC_FILE:
					OpenCSCFile();
					break;
				case (int)II_COMMAND.SAVE_CSC_FILE:
					SaveCSCFile();
					break;
				case (int)II_COMMAND.SAVE_FOR_THIS_SESSION_ONLY:
					SaveCSCFileForThisSession();
					break;
				case (int)II_COMMAND.EXIT:
					this.Close();
					break;	

			}

		}
		//ABOUT CSC FILE
		#region About CSC File
		private void OpenCSCFile()
		{

			OpenFileDialog openFileDialog1 = new OpenFileDialog();
			openFileDialog1.InitialDirectory = Application.StartupPath + @"\";
			openFileDialog1.Filter = "CSC files (*.csc)|*.csc";
			openFileDialog1.FilterIndex = 1 ;
			openFileDialog1.RestoreDirectory = true ;
			// If the dialog is cancelled, strCSCFileName and the chart stay unchanged. On OK the
			// name is stored first, so a later Save writes to this file without showing a dialog.
			if (openFileDialog1.ShowDialog(this) == System.Windows.Forms.DialogResult.OK ){
				strCSCFileName = openFileDialog1.FileName;
				CSCShow.GetInfoFromCSCFile(ref m_chart1,strCSCFileName,"");
			}




		}

		private void SaveCSCFile()
		{
			
			// For a new file, a cancelled dialog or an empty name leaves strCSCFileName blank, so
			// the next Save prompts again.
			if (IsNewCSCFile()){
				SaveFileDialog saveFileDialog1 = new SaveFileDialog();
				saveFileDialog1.Title = "Save to CSC file";
				saveFileDialog1.Filter = "CSC files (*.csc)|*.csc" ;
				saveFileDialog1.FilterIndex = 0 ;
				saveFileDialog1.RestoreDirectory = true ;
				saveFileDialog1.FileName = "noname.csc";
			
				if( saveFileDialog1.ShowDialog() == DialogResult.OK && (saveFileDialog1.FileName != "")) {
					strCSCFileName = saveFileDialog1.FileName;
					CSCShow.WriteInfoToCSCFile(m_chart1,strCSCFileName,"");
				}
			}else{
				CSCShow.WriteInfoToCSCFile(m_chart1,strCSCFileName,"");
				
			}
		  
		}
		private void SaveCSCFileForThisSession()
		{
			// Writes to the current file name and passes strAliasName as the third argument.
			CSCShow.WriteInfoToCSCFile(m_chart1,strCSCFileName,strAliasName);

		}


		#endregion //About CSC File




	}
}
