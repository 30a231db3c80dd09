/*
 * Loads an EDA schematic into a hosted AutoVue ActiveX control and turns its component instances
 * into bill-of-materials rows. Process2D shows the form and reads one attribute table per
 * component across every page through getEDAPartsList. It then groups those tables by the chosen
 * attributes into CatchBomItem rows with generateBOMFromPartsList, and can also copy title block
 * attributes into the result. Attribute names and split values are remapped using
 * CustomAttConfig.xml beside the assembly. Process2D closes and disposes the form in its finally
 * block, so an instance serves a single Process2D call.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using AxAUTOVUEXLib;
using System.IO;
using System.Xml;
using System.Reflection;

namespace BaseImp4EDA_AVX
{
	public class Imp4EDA_AVX : System.Windows.Forms.Form
	{
		/// <summary>
		/// Joins group attribute values into one grouping key; a value that itself contains a tab
		/// splits into too many pieces later, and its group is dropped with a message.
		/// </summary>
		private const char cAggSlptSgn='\t';

		/// <summary>
		/// Entity type names passed to the AutoVue ECAD queries.
		/// </summary>
		private const string COMPONENTINSTANCE="Component Instance";

		private const string TITLEBLOCK="Title Block";
		/// <summary>
		/// Loads a drawing when SRC is set; every entity query reads whatever document it currently
		/// holds.
		/// </summary>
		private AxAUTOVUEXLib.AxAutoVueX avxParseEDA;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		public Imp4EDA_AVX()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Takes comma-separated attribute lists. error is filled only for a missing file; other
		/// exceptions propagate after the finally block has closed the form.
		/// </summary>
		public Selleno.DraveLio.PLL.Product2.CatchItem Process2D(string filePath,bool flagGetTitleBlock,string strTitleBlockAtts,string strPartAttrs,string stGroupByAttrs,string strRefAttr,string strCountAttrName,out string error)
		{
            try
            {
				error="";

				// This early return still runs the finally block, so the form is disposed here
				// too.
				if(!File.Exists(filePath))
				{
					error="文件 " + filePath + " 不存在\n";
					return null;
				}

				this.Show();

				Selleno.DraveLio.PLL.Product2.CatchItem result=new Selleno.DraveLio.PLL.Product2.CatchItem();


				result.BomItems=getEDAPartsList(filePath,strPartAttrs);

				// When the part attributes equal the grouping attributes, the raw per-component
				// tables are returned ungrouped and the title block is skipped even if requested.
				// The comparison is exact, so "A,B" and "A, B" differ.
				if(strPartAttrs.Equals(stGroupByAttrs))
				{
					return result;
				}


				result.BomItems=generateBOMFromPartsList(result.BomItems,stGroupByAttrs,strRefAttr,strCountAttrName);


				if(!flagGetTitleBlock)
				{
					return result;
				}


				// A null list copies every title block attribute.
				if(strTitleBlockAtts==null)
				{
					parseTitleBlock(ref result);
				}
				else
				{
					parseTitleBlock(ref result,strTitleBlockAtts);
				}

				return result;

			}
			finally
			{	
				// After this the instance and its AutoVue control cannot be used for another call.
				Close();
				Dispose();

			}
		}



		/// <summary>
		/// The part attributes are a clone of the grouping attributes plus the reference attribute,
		/// so the caller's list is left unchanged. This makes the part list one entry longer, so
		/// the count check in the next overload never returns early when called from here.
		/// </summary>
		public Selleno.DraveLio.PLL.Product2.CatchItem Process2D(string filePath,bool flagGetTitleBlock,ArrayList alTitleBlockAtts,ArrayList alGroupByAttrs,string strRefAttr,string strCountAttrName,out string error)
		{
			ArrayList alPartAttrs=(ArrayList)alGroupByAttrs.Clone();
			alPartAttrs.Add(strRefAttr);

			return Process2D(filePath,flagGetTitleBlock,alTitleBlockAtts,alPartAttrs,alGroupByAttrs,strRefAttr,strCountAttrName,out error);
		}



		public Selleno.DraveLio.PLL.Product2.CatchItem Process2D(string filePath,bool flagGetTitleBlock,ArrayList alTitleBlockAtts,ArrayList alPartAttrs,ArrayList alGroupByAttrs,string strRefAttr,string strCountAttrName,out string error)
		{
            try
            {
				error="";

				if(!File.Exists(filePath))
				{
					error="文件 " + filePath + " 不存在\n";
					return null;
				}

				this.Show();

				Selleno.DraveLio.PLL.Product2.CatchItem result=new Selleno.DraveLio.PLL.Product2.CatchItem();


				result.BomItems=getEDAPartsList(filePath,alPartAttrs);

				// Only the counts are compared, not the contents.
				if(alPartAttrs.Count==alGroupByAttrs.Count)
				{
					return result;
				}


				result.BomItems=generateBOMFromPartsList(result.BomItems,alGroupByAttrs,strRefAttr,strCountAttrName);


				if(!flagGetTitleBlock)
				{
					return result;
				}


				if(alTitleBlockAtts==null)
				{
					parseTitleBlock(ref result);
				}
				else
				{
					parseTitleBlock(ref result,alTitleBlockAtts);
				}

				return result;

			}
			finally
			{	
                Close();
                Dispose();

			}
		}

		/// <summary>
		/// A null string reads all attributes; an empty string becomes one empty entry and matches
		/// only an attribute named "".
		/// </summary>
		public ArrayList getEDAPartsList(string filePath,string strPartAtrrs)
		{

			ArrayList alPartAtrrs=null;

			if(strPartAtrrs!=null)
			{
				alPartAtrrs=str2arrLs(strPartAtrrs,',');
			}

			return getEDAPartsList(filePath,alPartAtrrs);



		}
		/// <summary>
		/// Maps each autoVueColAtt to [protelColAtt, inner text], where the inner text is a cut
		/// marker. A repeated autoVueColAtt makes Add throw; any failure, including a missing file
		/// or root element, is rethrown as one exception carrying the original message.
		/// </summary>
		private void ParseMapConfigFile(string strCustomAttMapFile,out Hashtable htCustomAtt)
		{
			htCustomAtt=new Hashtable();
			XmlDocument xDoc=new System.Xml.XmlDocument();
			try
			{
				xDoc.Load(strCustomAttMapFile);
				XmlNodeList nodeList =xDoc.SelectSingleNode("CustomAttConfig").ChildNodes;
				foreach ( XmlNode node in nodeList )
				{
					XmlElement colAttMapNode=node as XmlElement;
					if(colAttMapNode!=null && colAttMapNode.Name=="ColAttMap")
					{
						string autoVueColAtt=colAttMapNode.GetAttribute("autoVueColAtt");
						string protelColAtt=colAttMapNode.GetAttribute("protelColAtt");

						ArrayList alColAtts=new ArrayList();
						alColAtts.Add(protelColAtt);
						alColAtts.Add(colAttMapNode.InnerText);

						htCustomAtt.Add(autoVueColAtt,alColAtts);
					}
				}

			}
			catch(Exception e)
			{
				throw new Exception("解析Protel自定义属性配置文件（CustomAttConfig.xml）出错。\n请检查是否正确部署该文件。\n错误的具体原因为："+e.Message);
			}
		}
		public ArrayList getEDAPartsList(string filePath,ArrayList alPartAtrrs)
		{
            string dllPath = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string configPath = dllPath + "\\CustomAttConfig.xml";

			Hashtable htCustomAtt=null;
			// The map is reread on every call, and a missing config aborts before the drawing is
			// opened.
			ParseMapConfigFile(configPath,out htCustomAtt);

			bool blGetAllAttr=false;



			if(!File.Exists(filePath))
			{
				throw new Exception("文件 "+filePath+" 不存在");
			}
			avxParseEDA.SRC=filePath;


			// A null or empty list means every attribute is read.
			if(alPartAtrrs==null)
			{
				blGetAllAttr=true;
			}
			else
			{
				if(alPartAtrrs.Count==0)
				{
					blGetAllAttr=true;
				}
			}

			ArrayList alRet=new ArrayList();

			// Pages are counted from 1. The entity queries take no page argument and act on the
			// current page, which PageNext advances at the end of each pass.
			int nPages=avxParseEDA.GetNumPages();

			for(int i=1;i<=nPages;i++)
			{
				int cnt=avxParseEDA.GetNumEcadEntities(COMPONENTINSTANCE);

				for(int n=0;n<cnt;n++)
				{
					int nAtts=avxParseEDA.GetEcadEntityNAttr(COMPONENTINSTANCE,n);

					Hashtable ht=new Hashtable();

					// These hold a value saved from an earlier mapped attribute and its index;
					// 999999 means nothing is saved. Both reset for each component.
					string strPreCustomAtt="";
					int nCutAttPos=999999;

					for(int j=0;j<nAtts;j++)
					{
						string attName=avxParseEDA.GetEcadEntityAttrName(COMPONENTINSTANCE,n,j);
              
						if(blGetAllAttr==true)
						{
							string attValue=avxParseEDA.GetEcadEntityAttrValue(COMPONENTINSTANCE,n,j);

							if(htCustomAtt!=null)
							{
								if( htCustomAtt.Contains(attName))
								{
									ArrayList alAtts=(ArrayList)htCustomAtt[attName];
									string strCustomCut=alAtts[1].ToString();
									attName=alAtts[0].ToString();



									// An empty mapped value after a saved one borrows it. Example:
									// attribute 2 holds "10k~" with marker "#", so it is saved;
									// attribute 3 is empty with marker "~", so it becomes "10k"
									// and the state clears.
									if(attValue=="")
									{
										if(j>nCutAttPos)
										{
											if(strPreCustomAtt.Contains(strCustomCut))
											{
												strPreCustomAtt=strPreCustomAtt.Replace(strCustomCut,"");
												attValue=strPreCustomAtt;

												strPreCustomAtt="";
												nCutAttPos=999999;

											}											
										}
									}
									else
									{
										// A value that contains its own marker loses it. With an
										// empty marker Contains is true, the value is kept, and
										// nothing is ever saved.
										if(attValue.Contains(strCustomCut))
										{
											attValue=strCustomCut==""?attValue:attValue.Replace(strCustomCut,"");
										}
										else
										{
											// A value without its marker is saved for a later
											// empty mapped attribute; if the next attribute is
											// empty, this one is blanked so the text moves there.
											strPreCustomAtt=attValue;
											if(avxParseEDA.GetEcadEntityAttrValue(COMPONENTINSTANCE,n,j+1)=="")
											{
												attValue="";
											}
											nCutAttPos=j;
										}
									}
								}
							}

							// Add throws if two attributes share a name after renaming.
							ht.Add(attName,attValue);
						}
						else
						{
							// The filter tests the AutoVue name before renaming, but the entry is
							// stored under the mapped name.
							if(alPartAtrrs.Contains(attName))
							{
								string attValue=avxParseEDA.GetEcadEntityAttrValue(COMPONENTINSTANCE,n,j);

								if(htCustomAtt!=null)
								{
									if( htCustomAtt.Contains(attName))
									{
										ArrayList  alAtts=(ArrayList)htCustomAtt[attName];
										string strCustomCut=alAtts[1].ToString();
										attName=alAtts[0].ToString();



										if(attValue=="")
										{
											if(j>nCutAttPos)
											{
												if(strPreCustomAtt.Contains(strCustomCut))
												{
													strPreCustomAtt=strPreCustomAtt.Replace(strCustomCut,"");
													attValue=strPreCustomAtt;

													strPreCustomAtt="";
													nCutAttPos=999999;

												}											
											}
										}
										else
										{
											if(attValue.Contains(strCustomCut))
											{
												attValue=strCustomCut==""?attValue:attValue.Replace(strCustomCut,"");
											}
											else
											{
												strPreCustomAtt=attValue;
												if(avxParseEDA.GetEcadEntityAttrValue(COMPONENTINSTANCE,n,j+1)=="")
												{
													attValue="";
												}
												nCutAttPos=j;
											}
										}
									}
								}

								ht.Add(attName,attValue);
							}
						}
					}

					// Every component adds a table, even an empty one.
					alRet.Add(ht);
				}

				avxParseEDA.PageNext();
			}

			return alRet;
		}


		/// <summary>
		/// Groups part tables by their grouping-attribute values, collects distinct reference
		/// values per group, and emits one CatchBomItem per group with its count and joined
		/// references.
		/// </summary>
		public ArrayList generateBOMFromPartsList(ArrayList alPartsList,ArrayList alGroupByAttrs,string strRefDescAttr,string strCountAttrName)
		{
			//分组
			ArrayList alRetlist=new ArrayList();

			// Empty or null input yields an empty list.
			if(alPartsList==null||alPartsList.Count==0)
			{
				return alRetlist;
			}

			if(alGroupByAttrs==null||alGroupByAttrs.Count==0)
			{
				return alRetlist;
			}

			Hashtable htGroups=new Hashtable();


			foreach(Hashtable ht in alPartsList)
			{
				StringBuilder sb=new StringBuilder();


				foreach(string strGroupAtts in alGroupByAttrs)
				{

					string value=(string)ht[strGroupAtts];

					if(value==null)
					{
						value="";
					}

					sb.Append(value+cAggSlptSgn);
				}


				// Drops the trailing tab: "10k" and "0603" give "10k\t0603".
				string grpKey=sb.ToString(0,sb.Length-1);

				ArrayList alRefs=(ArrayList)htGroups[grpKey];

				// References are kept once each per group, in first-seen order until sorted.
				if(alRefs==null)
				{
					ArrayList alTmp=new ArrayList();
					alTmp.Add(ht[strRefDescAttr]);
					htGroups.Add(grpKey,alTmp);
				}
				else
				{
					if(!alRefs.Contains(ht[strRefDescAttr]))
					{
						alRefs.Add(ht[strRefDescAttr]);

					}
				}

			}





			//按组汇总
			foreach(string key in htGroups.Keys)
			{
				// Output order follows Hashtable key enumeration, not input order.
				string[] grpKeys=key.Split(cAggSlptSgn);

				// Fires when a grouped value contained a tab.
				if(grpKeys.Length!=alGroupByAttrs.Count)
				{
					MessageBox.Show("切割出错：切割结果与原串不匹配");
					continue;
				}



				int cnt=0;
				Selleno.DraveLio.PLL.Product2.CatchBomItem aBomItem=new Selleno.DraveLio.PLL.Product2.CatchBomItem();
				Hashtable htBomItem=aBomItem.AttrValues;

				foreach(string att in alGroupByAttrs)
				{
					
					
					htBomItem.Add(att,grpKeys[cnt]);

					
					cnt++;
				}

				ArrayList alRefOnGrp=(ArrayList)htGroups[key];

				// Sorts as strings, so R1, R10, R2.
				alRefOnGrp.Sort();

				StringBuilder sbRef=new StringBuilder();

				foreach(string strRef in alRefOnGrp)
				{
					sbRef.Append(strRef+" ");
				}


				// Count and Number are the distinct reference count; Add throws if
				// strCountAttrName is a grouping attribute or "RefDes".
				htBomItem.Add(strCountAttrName,alRefOnGrp.Count.ToString());

				aBomItem.Number=alRefOnGrp.Count;
                // Drops the trailing space: R1 and R3 give "R1 R3".
                htBomItem.Add("RefDes", sbRef.ToString(0, sbRef.Length - 1));

				alRetlist.Add(aBomItem);
			}

			return alRetlist;
		}
		
		
		
		/// <summary>
		/// Splits the grouping attributes on commas without trimming.
		/// </summary>
		public ArrayList generateBOMFromPartsList(ArrayList alPartsList,string strGroupByAttrs,string strRefDescAttr,string strCountAttrName)
		{
			ArrayList alGroupByAttrs=str2arrLs(strGroupByAttrs,',');


			return generateBOMFromPartsList(alPartsList,alGroupByAttrs,strRefDescAttr,strCountAttrName);

		}

		private bool parseTitleBlock(ref Selleno.DraveLio.PLL.Product2.CatchItem ciResult,string strTitleAttrs)
		{
			ArrayList alTitleAttrs=str2arrLs(strTitleAttrs,',');

			return parseTitleBlock(ref ciResult,alTitleAttrs);
		}
		/// <summary>
		/// Reads entity 0 of the title block from the already loaded document, so it must run after
		/// getEDAPartsList has set SRC. It always returns true, and a duplicate name throws.
		/// </summary>
		private bool parseTitleBlock(ref Selleno.DraveLio.PLL.Product2.CatchItem ciResult,ArrayList alTitleAttrs)
		{
			int nAtts=avxParseEDA.GetEcadEntityNAttr(TITLEBLOCK,0);

			for(int j=0;j<nAtts;j++)
			{
				string attName=avxParseEDA.GetEcadEntityAttrName(TITLEBLOCK,0,j);

				if(alTitleAttrs.Contains(attName))
				{

					string attValue=avxParseEDA.GetEcadEntityAttrValue(TITLEBLOCK,0,j);
				
					ciResult.AttrValues.Add(attName,attValue);
				}
			}
				
			

			return true;
		}
		/// <summary>
		/// Copies every title block attribute unfiltered.
		/// </summary>
		private bool parseTitleBlock(ref Selleno.DraveLio.PLL.Product2.CatchItem ciResult)
		{

			int nAtts=avxParseEDA.GetEcadEntityNAttr(TITLEBLOCK,0);

			for(int j=0;j<nAtts;j++)
			{
				string attName=avxParseEDA.GetEcadEntityAttrName(TITLEBLOCK,0,j);

				string attValue=avxParseEDA.GetEcadEntityAttrValue(TITLEBLOCK,0,j);
				
				ciResult.AttrValues.Add(attName,attValue);
			}
				

			return true;
		}

		/// <summary>
		/// Loads the file itself and neither shows nor disposes the form.
		/// </summary>
		public Hashtable getTitleBlockInfo(string filePath,string strTitleAttrs)
		{
			if(!File.Exists(filePath))
			{
				throw new Exception("文件 "+filePath+" 不存在");
			}
			avxParseEDA.SRC=filePath;

			ArrayList alTitleAttrs=str2arrLs(strTitleAttrs,',');

			Hashtable htBlockInfo=new Hashtable();


			int nAtts=avxParseEDA.GetEcadEntityNAttr(TITLEBLOCK,0);

			for(int j=0;j<nAtts;j++)
			{
				string attName=avxParseEDA.GetEcadEntityAttrName(TITLEBLOCK,0,j);

				if(alTitleAttrs.Contains(attName))
				{

					string attValue=avxParseEDA.GetEcadEntityAttrValue(TITLEBLOCK,0,j);
				
					htBlockInfo.Add(attName,attValue);
				}
			}
				
			

			return htBlockInfo;			
		}
		public Hashtable getTitleBlockInfo(string filePath)
		{
			if(!File.Exists(filePath))
			{
				throw new Exception("文件 "+filePath+" 不存在");
			}
			avxParseEDA.SRC=filePath;

			Hashtable htBlockInfo=new Hashtable();


			int nAtts=avxParseEDA.GetEcadEntityNAttr(TITLEBLOCK,0);

			for(int j=0;j<nAtts;j++)
			{
				string attName=avxParseEDA.GetEcadEntityAttrName(TITLEBLOCK,0,j);

				string attValue=avxParseEDA.GetEcadEntityAttrValue(TITLEBLOCK,0,j);
				
				htBlockInfo.Add(attName,attValue);
			}

			return htBlockInfo;			
		}

		/// <summary>
		/// Splits without trimming: "A,,B" gives "A", "", "B". Null gives null.
		/// </summary>
		private System.Collections.ArrayList str2arrLs(string strIn,char cSlpSgn)
		{
			if(strIn!=null)
			{
				ArrayList alOut=new ArrayList();

				string[] strSplts=strIn.Split(cSlpSgn);

				foreach(string singleStr in strSplts)
				{
					alOut.Add(singleStr);
                    
				}


				return alOut;

			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Designer components are released only on an explicit dispose.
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
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Imp4EDA_AVX));
			this.avxParseEDA = new AxAUTOVUEXLib.AxAutoVueX();
			((System.ComponentModel.ISupportInitialize)(this.avxParseEDA)).BeginInit();
			this.SuspendLayout();
			// 
			// avxParseEDA
			// 
			this.avxParseEDA.Dock = System.Windows.Forms.DockStyle.Fill;
			this.avxParseEDA.Enabled = true;
			this.avxParseEDA.Location = new System.Drawing.Point(0, 0);
			this.avxParseEDA.Name = "avxParseEDA";
			this.avxParseEDA.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("avxParseEDA.OcxState")));
			this.avxParseEDA.Size = new System.Drawing.Size(292, 269);
			this.avxParseEDA.TabIndex = 0;
			this.avxParseEDA.UseWaitCursor = true;
			// 
			// Imp4EDA_AVX
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(292, 269);
			this.Controls.Add(this.avxParseEDA);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
			this.Name = "Imp4EDA_AVX";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "正在分析导入的EDA图纸……";
			((System.ComponentModel.ISupportInitialize)(this.avxParseEDA)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

	}
}
