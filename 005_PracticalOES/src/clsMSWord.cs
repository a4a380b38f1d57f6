#pragma warning disable 0162
#pragma warning disable 0219
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing;
using System.Windows.Forms;
using System.Diagnostics;
using System.Linq;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using Word = Microsoft.Office.Interop.Word;
namespace PracticalOES
{
	// MSWord methods
	public class clsMSWord
	{
		private Scripting.FileSystemObject FSO;
		private Microsoft.Office.Interop.Word.Document word;
		public clsMSWord():base()
		{
			FSO = new Scripting.FileSystemObject();
		}

		/// <summary>
		/// Kills every process named WINWORD on the machine. It only does this when a Word instance
		/// was created here (interop_MSWord is set). Errors are swallowed.
		/// </summary>
		private void AggresiveCloseWord()
		{
			try
			{
				if (modDeclarations.interop_MSWord != null)
				{
					Process[] MSW = Process.GetProcessesByName("WINWORD");
					for (int i = 0; i <= MSW.Count() - 1; i++)
						MSW[i].Kill();
				}
			}
			catch (Exception ex)
			{
			}
		}

		// Open MS Word File as read only
		public void OpenMSWord(string m_File, int intLanguageType)
		{
			try
			{
				My.MyProject.Forms.loading.Show();
				// CreateObject always starts a new Word instance. Later checks go through
				// interop_MSWord.ActiveDocument, so they read whatever document is active in that
				// instance.
				modDeclarations.interop_MSWord = Microsoft.VisualBasic.Interaction.CreateObject("Word.Application") as Word.Application;
				modDeclarations.interop_MSWord.Visible = true;
				// The document is opened read-only so the checks, some of which edit the document,
				// cannot write back to the candidate's file. A document of an earlier item is not
				// kept when this one cannot be opened.
				this.word = null;
				Word.Document word = modDeclarations.interop_MSWord.Documents.Open(m_File, ReadOnly: true);
				this.word = word;
				// Print view at 100% is forced here. ViewMode, PageLayout and ViewZoom later
				// report any change the candidate made after opening.
				modDeclarations.interop_MSWord.ActiveWindow.View.Type = Word.WdViewType.wdPrintView;
				modDeclarations.interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100;
				//'Setting the position of MS-Word and BG-design 
				if (modDeclarations.interop_MSWord.WindowState != Word.WdWindowState.wdWindowStateMaximize)
				{
					modDeclarations.interop_MSWord.Width = ApplicationCloser.Instance.OpeningForm.Width;
					modDeclarations.interop_MSWord.Height = ApplicationCloser.Instance.OpeningForm.Height;
					modDeclarations.interop_MSWord.Left = 0;
					modDeclarations.interop_MSWord.Top = 0;
				}
				modDeclarations.interop_MSWord.Activate();
			}
			catch (Exception ex)
			{
				ErrorLogger objErrorLogger = new ErrorLogger();
				objErrorLogger.WriteToErrorLog("MSWord Loading Message: " + ex.Message, "MSWord Loading Error", "ERROR");
			}
			finally
			{
				// Runs even when opening failed, so the loading form is never left showing.
				My.MyProject.Forms.loading.Hide();
			}
		}


		// Function which opens MS Word file for editing
		public void OpenMSWordForDIY(string m_File, int intLanguageType)
		{
			try
			{
				My.MyProject.Forms.loading.Show();
				modDeclarations.interop_MSWord = Microsoft.VisualBasic.Interaction.CreateObject("Word.Application") as Word.Application;
				modDeclarations.interop_MSWord.Visible = true;
				// Opened for writing, because the DIY flow saves the candidate's edits in
				// CloseWordForDIY.
				this.word = null;
				Word.Document word = modDeclarations.interop_MSWord.Documents.Open(m_File, ReadOnly: false);
				this.word = word;
				modDeclarations.interop_MSWord.ActiveWindow.View.Type = Word.WdViewType.wdPrintView;
				modDeclarations.interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100;
				//'Setting the position of MS-Word and BG-design 
				if (modDeclarations.interop_MSWord.WindowState != Word.WdWindowState.wdWindowStateMaximize)
				{
					modDeclarations.interop_MSWord.Width = ApplicationCloser.Instance.OpeningForm.Width;
					modDeclarations.interop_MSWord.Height = ApplicationCloser.Instance.OpeningForm.Height;
					modDeclarations.interop_MSWord.Left = 0;
					modDeclarations.interop_MSWord.Top = 0;
				}
				modDeclarations.interop_MSWord.Activate();
			}
			catch (Exception ex)
			{
				ErrorLogger objErrorLogger = new ErrorLogger();
				objErrorLogger.WriteToErrorLog("MSWord Loading Message: " + ex.Message, "MSWord Loading Error", "ERROR");
			}
			finally
			{
				My.MyProject.Forms.loading.Hide();
			}
		}


		// Close MS Word File 
		public void CloseWord(string m_File)
		{
			try
			{
				object missing = System.Reflection.Missing.Value;

				// Close(false) discards every change. The COM reference is released, and GC
				// collect and wait run before Quit, so that no wrappers still hold the document
				// when Word is asked to exit.
				if (this.word != null)
				{
					((Word._Document)this.word).Close(false, missing, missing);
					Marshal.ReleaseComObject(this.word);
				}
				GC.Collect();
				GC.WaitForPendingFinalizers();
				((Word._Application)modDeclarations.interop_MSWord).Quit(missing, missing, missing);
			}
			catch (Exception ex)
			{
				// If any close step throws, every process named WINWORD is killed. This includes
				// Word windows not opened by this class.
				AggresiveCloseWord();
			}
		}



		// Save and close MS Word File 
		public void CloseWordForDIY(string m_File)
		{
			try
			{
				object missing = System.Reflection.Missing.Value;

				// The document is saved first, because the following Close(false) discards unsaved
				// changes. If this.word is null or Save throws, nothing after it runs and Word
				// stays open.
				this.word.Save();
				((Word._Document)this.word).Close(false, missing, missing);
				Marshal.ReleaseComObject(this.word);
				GC.Collect();
				GC.WaitForPendingFinalizers();
				((Word._Application)modDeclarations.interop_MSWord).Quit(missing, missing, missing);
			}
			catch (Exception ex)
			{
			}
		}



		// Function to check if the words in a sentence is subscript or not.
		public bool IsSubscript(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				// Conversions.ToByte limits the word index to 0..255. A larger index throws and is
				// swallowed.
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				//  Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Subscript == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.Subscript == -1), true, false));
				}
			}
			catch (Exception ex)
			{ }

			return functionReturnValue;
		}

		// Function to get the font applicable on specific text.
		public string FontName(string m_line, byte m_Word = 0)
		{
			string functionReturnValue = null;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Name;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.Name;
				}
			}
			catch (Exception ex)
			{
			}

			return functionReturnValue;
		}

		public float LineSpacing(string m_line)
		{
			float functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Sentence-style line numbers are mapped to odd paragraph indices: line 1 reads
				// paragraph 1, line 2 reads paragraph 3, line 3 reads paragraph 5. The even
				// paragraphs are skipped. Spacing in points is divided by 12 and rounded to 2
				// decimals, so 18 pt gives 1.5 and 12 pt gives 1.
				functionReturnValue = Convert.ToSingle(Math.Round(Convert.ToSingle(MSWord.Paragraphs[Convert.ToInt32(Math.Round(Conversions.ToDouble(m_line) * 2 - 1))].LineSpacing / 12F), 2));
			}
			catch (Exception ex)
			{
			}

			return functionReturnValue;
		}

		// Function to get footer distance.
		public float FooterDistance()
		{
			float functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Word stores distances in points, at 72 per inch. Dividing by 72 and rounding to
				// 2 decimals gives inches: 36 pt gives 0.5 and 54 pt gives 0.75.
				functionReturnValue = Convert.ToSingle(Math.Round(MSWord.PageSetup.FooterDistance / 72F, 2));
			}
			catch (Exception ex)
			{
			}

			return functionReturnValue;
		}

		// Function to get Paper height
		public float PaperHeight()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Points are converted to inches, rounded to 2 decimals: 792 pt gives 11.
				return Convert.ToSingle(Math.Round(MSWord.PageSetup.PageHeight / 72F, 2));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get Paper width
		public float PaperWidth()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Rounded to 1 decimal, unlike the other page values: 612 pt gives 8.5 and 595.3
				// pt gives 8.3.
				return Convert.ToSingle(Math.Round(MSWord.PageSetup.PageWidth / 72F, 1));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public byte FindWord(string m_String)
		{
			int f_Line;
			int F_Word;
			int f_WordCnt;
			Microsoft.Office.Interop.Word.Document MSWord;
			byte functionReturnValue = 0;
			try
			{
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				f_WordCnt = 0;
				var forEndVar5 = MSWord.Sentences.Count;
				for (f_Line = 1; f_Line <= forEndVar5; f_Line++)
				{
					var forEndVar6 = MSWord.Sentences[f_Line].Words.Count;
					for (F_Word = 1; F_Word <= forEndVar6; F_Word++)
					{
						// Matching ignores case and trims the spaces Word attaches to each word,
						// so "Exam " matches "exam". The searched string itself is only
						// lower-cased, not trimmed.
						if (Strings.Trim(Strings.LCase(MSWord.Sentences[f_Line].Words[F_Word].Text)) == Strings.LCase(m_String))
							f_WordCnt += 1;
					}

				}

				// The count is converted to a byte. More than 255 matches overflow, the exception
				// is swallowed, and the result is 0.
				functionReturnValue = Conversions.ToByte(f_WordCnt);
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Variant function, the default value for Word is 0 but if we pass only the Line parameter with zero then it returns the Line to find its Size
		public string GetText(string m_line, byte m_Word = 0)
		{
			string functionReturnValue = null;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Text.Trim();
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Text.Trim();
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words in a sentence is italic or not.
		public bool IsItalic(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Italic == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Italic == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words in a sentence is bold or not.
		public bool IsBold(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Bold == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Bold == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words in a sentence is underlined or not.
		public int IsUnderline(string m_line, byte m_Word = 0)
		{
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Underline;
				else
				{
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Underline;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the Sentence Has Bullet Action
		public bool IsBullet(string m_line)
		{
			bool functionReturnValue = false;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document word = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = word;
				// The sentence is copied into an explicit Start..End range. The tempVar writes
				// afterwards put back the same Start and End values, so the sentence bounds are
				// left unchanged.
				Microsoft.Office.Interop.Word.Range tempVar2 = word.Sentences[Conversions.ToInteger(m_line)];
				object tempVar3 = tempVar2.Start;
				Microsoft.Office.Interop.Word.Range tempVar4 = word.Sentences[Conversions.ToInteger(m_line)];
				object tempVar5 = tempVar4.End;
				Microsoft.Office.Interop.Word.Range Range = tempVar.Range(ref tempVar3, ref tempVar5);
				tempVar4.End = Conversions.ToInteger(tempVar5);
				tempVar2.Start = Conversions.ToInteger(tempVar3);
				Microsoft.Office.Interop.Word.ListFormat ListFormat = Range.ListFormat;
				object tempVar6 = Type.Missing;
				object tempVar7 = Type.Missing;
				// Any numbered or bulleted item counted inside the range makes this true, and 0
				// items gives false.
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((Conversions.ToDouble(ListFormat.CountNumberedItems(ref tempVar6, ref tempVar7)) == 0), false, true));
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check if the words of the sentence is misspelled or not
		public string IsMisSpelled(string m_line, byte m_Word = 0)
		{
			string functionReturnValue = null;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Text;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Text;
				}
			}
			catch (Exception ex)
			{
			}

			return functionReturnValue;
		}

		// Function to get the list string of the sentence
		public string BulletType(string m_line)
		{
			string functionReturnValue = null;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document word = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = word;
				Microsoft.Office.Interop.Word.Range tempVar2 = word.Sentences[Conversions.ToInteger(m_line)];
				object tempVar3 = tempVar2.Start;
				Microsoft.Office.Interop.Word.Range tempVar4 = word.Sentences[Conversions.ToInteger(m_line)];
				object tempVar5 = tempVar4.End;
				Microsoft.Office.Interop.Word.Range Range = tempVar.Range(ref tempVar3, ref tempVar5);
				tempVar4.End = Conversions.ToInteger(tempVar5);
				tempVar2.Start = Conversions.ToInteger(tempVar3);
				// ListString is the bullet or number text Word shows, for example "1." or a bullet
				// glyph. It is empty when the sentence is not in a list.
				functionReturnValue = Range.ListFormat.ListString;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check if the words in a sentence is SmallCap or not.
		public bool IsSmallCaps(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.SmallCaps == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.SmallCaps == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words in a sentence is Strikethrough or not.
		public bool IsStrikeThrough(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.StrikeThrough == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.StrikeThrough == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words in a sentence is superscript or not.
		public bool IsSuperscript(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Superscript == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.Superscript == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get margin position
		public float LeftMargin()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Points are converted to inches: 72 pt gives 1 and 90 pt gives 1.25. Errors are
				// rethrown to the caller.
				return Convert.ToSingle(Math.Round(MSWord.PageSetup.LeftMargin / 72F, 2));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get margin position
		public string RightMargin()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The value is returned as a string of the rounded inches, for example "1.25",
				// while the left and top margins return floats.
				return Conversions.ToString(Math.Round(MSWord.PageSetup.RightMargin / 72F, 2));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get margin position
		public float TopMargin()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				return Convert.ToSingle(Math.Round(MSWord.PageSetup.TopMargin / 72F, 2));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get margin position
		public string BottomMargin()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// As with RightMargin, the rounded inches are returned as text, so callers compare
				// strings.
				return Conversions.ToString(Math.Round(MSWord.PageSetup.BottomMargin / 72F, 2));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get header distance.
		public float HeaderDistance()
		{
			float functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Points are converted to inches, rounded to 2 decimals. It returns 0 on any
				// error.
				functionReturnValue = Convert.ToSingle(Math.Round(MSWord.PageSetup.HeaderDistance / 72F, 2));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check Paragraph Alignment 
		public int AlignmentType(string m_Paragraph)
		{
			int functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The same odd-paragraph mapping as LineSpacing is used: "4" reads paragraph 7.
				// The result is the raw WdParagraphAlignment value.
				functionReturnValue = (int)MSWord.Paragraphs[Convert.ToInt32(Math.Round(Conversions.ToDouble(m_Paragraph) * 2 - 1))].Alignment;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words used in a sentence is applicable with the text Color.
		public int TextColor(string m_line, byte m_Word = 0)
		{
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Color;
				else
				{
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.Color;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the words used in a sentence is applicable with the text background Color.
		public int TextBkColor(string m_line, byte m_Word = 0)
		{
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Word 1 is treated the same as 0, so "n,1" reads the highlight of the whole
				// sentence rather than its first word.
				if (m_Word == 1)
					m_Word = 0;
				if (m_Word == 0)
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].HighlightColorIndex;
				else
				{
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].HighlightColorIndex;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check paper orientation.
		public byte PaperOrientation()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The WdOrientation value is narrowed to a byte: 0 is portrait and 1 is landscape.
				return (byte)MSWord.PageSetup.Orientation;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check Page Background Pattern.
		public Int16 PageBgPattern()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = (Int16)MSWord.Background.Fill.Pattern;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to find Background back Color.
		public int PageBgColor()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The value is Word's RGB integer, with red in the low byte.
				return MSWord.Background.Fill.ForeColor.RGB;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check whether the page has any type of gradient applied on its background or not.
		public Int16 PageBgGradient()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = (Int16)MSWord.Background.Fill.GradientStyle;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the page background has any type of texture.
		public string PageBgTexture()
		{
			string functionReturnValue = null;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = "";
				functionReturnValue = MSWord.Background.Fill.TextureName;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check border pattern.
		public int BorderPattern()
		{
			int functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderLeft].ArtStyle; // Pattern
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check border Color.
		public int BorderColor()
		{
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				return (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderLeft].ColorIndex;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check border width.
		public double BorderWidth()
		{
			double functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// LineWidth is a WdLineWidth code, not a size in points. The cast keeps that code.
				functionReturnValue = (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderLeft].LineWidth;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check Table Size
		public string TableSize()
		{
			string functionReturnValue = null;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The result is "rows,columns" of the first table, for example "3,4". It is null
				// when there is no table.
				functionReturnValue = Conversions.ToString(MSWord.Tables[1].Rows.Count) + "," + Conversions.ToString(MSWord.Tables[1].Columns.Count);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get cell Content
		public string CellValue(string m_Row, byte m_Col = 0)
		{
			object m_As;
			string functionReturnValue = null;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_Row, ",");
				m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Row tempVar = MSWord.Tables[1].Rows[Conversions.ToInteger(m_Row)];
				// The cell's text ends with its end-of-cell mark ("\r\a"), which is not part of the
				// value. The column is taken from m_Col and is 1-based. The second part of m_Row
				// is read into m_As but not used here. With m_Col left at 0 there is no such cell,
				// the exception is swallowed, and the result is null.
				functionReturnValue = tempVar.Cells[m_Col].Range.Text.TrimEnd('\r', '\a');
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the width of a given column.
		public double ColumnWidth(Int16 m_Col)
		{
			double functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Reads column m_Col of the first table in points.
				functionReturnValue = MSWord.Tables[1].Columns[m_Col].Width;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the height of a given Row.
		public double RowHeight(Int16 m_Row)
		{
			double functionReturnValue = 0;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Reads row m_Row of the first table.
				functionReturnValue = MSWord.Tables[1].Rows[m_Row].Height;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the background color applied to a cell.
		public string CellBkColor(string m_Row, Int16 m_Col = 0)
		{
			object m_As;
			string functionReturnValue = null;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_Row, ",");
				m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Row and column both come from the argument "row,col", and both are 1-based.
				Word.Cell Cel = MSWord.Tables[1].Cell(Conversions.ToInteger(m_Row), Conversions.ToInteger(m_As));
				// The colour index is returned as text; "0" is wdAuto, meaning no shading colour.
				functionReturnValue = Conversions.ToString((int)Cel.Shading.BackgroundPatternColorIndex);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to count words in a sentence.
		public Int16 WordCount(Int16 m_Row)
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				int f_Word;
				int WordCnt = 0;
				var forEndVar7 = MSWord.Sentences[(int)m_Row].Words.Count;
				for (f_Word = 1; f_Word <= forEndVar7; f_Word++)
				{
					// The first word of the sentence must be a number equal to m_Row, which is the
					// sentence's own number label. If it is not, the count is 0. For example,
					// sentence 3 must start with "3". The label itself is counted as a word.
					if (!(Conversion.Val(MSWord.Sentences[m_Row].Words[f_Word].Text) == m_Row) & f_Word == 1)
					{
						functionReturnValue = 0;
						return functionReturnValue;
					}
					else if (Strings.Trim(MSWord.Sentences[m_Row].Words[f_Word].Text) != "," & Strings.Trim(MSWord.Sentences[m_Row].Words[f_Word].Text) != "." & !(Strings.Asc(MSWord.Sentences[m_Row].Words[f_Word].Text) == 13))
						WordCnt += 1;
				}

				functionReturnValue = Conversions.ToShort(WordCnt);
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// To verify an applied Hyperlink into a document
		public int CountHyperlinks()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = MSWord.Hyperlinks.Count;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check font size.
		public double FontSize(string m_line, byte m_Word = 0)
		{
			double functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Size;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.Size;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the type of text capitalized or not.
		public int TextCase(string m_line, byte m_Word = 0)
		{
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Case;
				else
				{
					functionReturnValue = (int)MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Case;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check paper size.
		public Int16 PaperSize()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = (Int16)MSWord.PageSetup.PaperSize;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the shadow present in a sentence or not.
		public bool shadow(string m_line)
		{
			object m_As;
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// m_As stays a string after the split, so this is a late-bound compare of "0"
				// against 0. Any second part that converts to 0 selects the whole sentence.
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Shadow == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Shadow == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the outline present in a sentence or not.
		public bool Outline(string m_line)
		{
			object m_As;
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Outline == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Outline == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the emboss present in a sentence or not.
		public bool Emboss(string m_line)
		{
			object m_As;
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Emboss == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Emboss == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the Capital letters present in a sentence or not.
		public bool AllCaps(string m_line)
		{
			object m_As;
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.AllCaps == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.AllCaps == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the scaling value in a specific line.
		public int charscaling(string m_line)
		{
			object m_As;
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Scaling;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Scaling;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the character spacing value of a specific line or text
		public float charspacing(string m_line)
		{
			object m_As;
			float functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Spacing;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Spacing;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the character position value of a specific line or text
		public float charposition(string m_line)
		{
			object m_As;
			float functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (Operators.ConditionalCompareObjectEqual(m_As, 0, false))
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Font.Position;
				else
				{
					functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Words[Conversions.ToInteger(m_As)].Font.Position;
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get page layout.
		public Int16 PageLayout()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The WdViewType code is narrowed to Int16.
				functionReturnValue = (Int16)MSWord.ActiveWindow.View.Type;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to find document's text color.
		public float documenttextcolor()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Covers the whole document. Mixed colours give wdUndefined, so the check only
				// passes when every character has one colour index.
				return (int)tempVar.Range(ref tempVar2, ref tempVar3).Font.ColorIndex;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get the header text.
		public string insertheader()
		{
			object elspos;
			try
			{
				object header = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Range.Text;
				// The header is cut at its first paragraph mark, so only the first line is kept.
				// If there is no "\r", InStr gives 0, Mid is asked for length -1 and throws. This
				// method rethrows, while insertfooter returns null.
				elspos = Strings.InStr(1, Conversions.ToString(header), "\r", CompareMethod.Binary);
				return Strings.Mid(Conversions.ToString(header), 1, Conversions.ToInteger(Operators.SubtractObject(elspos, 1)));
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to get the footer text.
		public string insertfooter()
		{
			string functionReturnValue = null;
			try
			{
				object footer = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Footers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Range.Text;
				object elspos = Strings.InStr(1, Conversions.ToString(footer), "\r", CompareMethod.Binary);
				functionReturnValue = Strings.Mid(Conversions.ToString(footer), 1, Conversions.ToInteger(Operators.SubtractObject(elspos, 1)));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check blink background.
		public int Blinkbackground()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// The Animation value of the whole document is returned. Mixed animation gives
				// wdUndefined.
				functionReturnValue = (int)tempVar.Range(ref tempVar2, ref tempVar3).Font.Animation;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the column style of a document.
		public Int16 ColumnStyle()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The count of text columns in the page setup: 1 means a single column.
				functionReturnValue = (Int16)MSWord.PageSetup.TextColumns.Count;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check Word Thumnail View.
		public bool ThumbnailView()
		{
			bool functionReturnValue = false;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The thumbnail state is read first and then turned off. The order matters:
				// swapping it would always report false, and a repeat call also reports false.
				functionReturnValue = (bool)MSWord.ActiveWindow.Thumbnails;
				MSWord.ActiveWindow.Thumbnails = false;
				functionReturnValue = functionReturnValue;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the symbol font 
		public string CheckSymbolFont(string m_String)
		{
			int f_Line;
			int F_Word;
			int foundLine = 0;
			int foundWord = 0;
			Microsoft.Office.Interop.Word.Document MSWord;
			string functionReturnValue = null;
			try
			{
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				var forEndVar8 = MSWord.Sentences.Count;
				for (f_Line = 1; f_Line <= forEndVar8; f_Line++)
				{
					var forEndVar10 = MSWord.Sentences[f_Line].Words.Count;
					for (F_Word = 1; F_Word <= forEndVar10; F_Word++)
					{
						// There is no break when a match is found, so the last match in the
						// document decides which word's font is returned.
						if (Strings.Trim(Strings.LCase(MSWord.Sentences[f_Line].Words[F_Word].Text)) == Strings.LCase(m_String))
						{
							foundLine = f_Line;
							foundWord = F_Word;
						}
					}
				}

				// If nothing matched, foundLine and foundWord stay 0. Sentences[0] then throws and
				// the method returns null.
				functionReturnValue = MSWord.Sentences[foundLine].Words[foundWord].Font.Name;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		public string FootNote()
		{
			Microsoft.Office.Interop.Word.Document MSWord;
			string functionReturnValue = null;
			try
			{
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Reads the first footnote, trimmed, with every "." removed. It is null when the
				// document has no footnote.
				functionReturnValue = Strings.Replace(modDeclarations.interop_MSWord.ActiveDocument.Footnotes[1].Range.Text.Trim(), ".", "", 1, -1, CompareMethod.Binary);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		/// <summary>
		/// Returns the full path of the active document, then closes that document and deletes its
		/// file from disk. The path is built before the close because Path and Name can no longer
		/// be read afterwards. Both branches do the same close-and-delete, whether or not other
		/// documents are open. If the close or the delete throws, the catch still returns the path,
		/// so a returned path does not prove the file is gone.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public string FolderPath()
		{
			string functionReturnValue = null;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = MSWord.Path + "\\" + MSWord.Name;
				if (!(modDeclarations.interop_MSWord.Documents.Count == 1))
				{
					object missing = Type.Missing;
					Microsoft.Office.Interop.Word.Document tempVar = MSWord;
					object tempVar2 = Type.Missing;
					object tempVar3 = Type.Missing;
					((Word._Document)tempVar).Close(ref missing, ref tempVar2, ref tempVar3);
					// The delete runs only after Close, because Word holds the open file and it
					// cannot be removed while open.
					FileSystem.Kill(functionReturnValue);
				}
				else
				{
					Microsoft.Office.Interop.Word.Document tempVar4 = modDeclarations.interop_MSWord.ActiveDocument;
					object tempVar5 = Type.Missing;
					object tempVar6 = Type.Missing;
					object tempVar7 = Type.Missing;
					((Word._Document)tempVar4).Close(ref tempVar5, ref tempVar6, ref tempVar7);
					FileSystem.Kill(functionReturnValue);
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Check if the Sentence Has Page Break
		public int IsPageBreak()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Selection Sel = MSWord.ActiveWindow.Selection;
				object w = 1;
				object textt = 1;
				// Selection.Delete with unit 1 and count 1 removes one unit next to the selection
				// and returns how many units it deleted. The check therefore changes the document,
				// and a second call acts on the next character.
				functionReturnValue = Conversions.ToInteger(Sel.Delete(ref w, ref textt));
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check if the words in a sentence is double strikethrough or not.
		public bool IsDoubleStrikeThrough(string m_line, byte m_Word = 0)
		{
			bool functionReturnValue = false;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Word = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (m_Word == 0)
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Font.DoubleStrikeThrough == -1), true, false));
				else
				{
					functionReturnValue = Conversions.ToBoolean(Interaction.IIf((MSWord.Sentences[Conversions.ToInteger(m_line)].Words[m_Word].Font.DoubleStrikeThrough == -1), true, false));
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to find drop cap effect
		public int DropCapEffect(string m_line)
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Unlike the spacing checks, the argument is used directly as the paragraph index,
				// with no 2n-1 mapping and no comma split. A value such as "2,0" fails the
				// conversion and returns 0.
				functionReturnValue = (int)MSWord.Paragraphs[Conversions.ToInteger(m_line)].DropCap.Position;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check comment option
		public int AddComment(string m_line)
		{
			int functionReturnValue = 0;
			try
			{
				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The index of the first comment in the sentence; 0 when the sentence has none or
				// the index is out of range.
				functionReturnValue = MSWord.Sentences[Conversions.ToInteger(m_line)].Comments[1].Index;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		public int WordArt(string m_line = "")
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Reads the first inline shape in the document; m_line is not used. 0 when there
				// is none or it has no text effect.
				functionReturnValue = (int)tempVar.Range(ref tempVar2, ref tempVar3).InlineShapes[1].TextEffect.PresetTextEffect;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check the side borders of a document
		public bool BoxBorders(string strLRTB)
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			string[] arrBorder = Strings.Split(strLRTB, ",");
			try
			{
				// Needs at least four comma parts, in the order left, right, bottom, top. The side
				// borders only need to meet a minimum line style, while the top border must match
				// exactly. Fewer parts throw to the caller.
				if ((int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderLeft].LineStyle >= Conversions.ToDouble(arrBorder[0]) & (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderRight].LineStyle >= Conversions.ToDouble(arrBorder[1]) & (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderBottom].LineStyle >= Conversions.ToDouble(arrBorder[2]) & (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderTop].LineStyle == Conversions.ToDouble(arrBorder[3]))
					return true;
				else
				{
					return false;
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check image if background image is appolied
		public bool BackgroundColorImg(string strFile)
		{
			bool functionReturnValue = false;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Only a picture fill counts; strFile is not compared.
				if (MSWord.Background.Fill.Type == Microsoft.Office.Core.MsoFillType.msoFillPicture)
				{
					functionReturnValue = true;
				}
			}
			catch (Exception ex)
			{
				functionReturnValue = false;
				
			}

			return functionReturnValue;
		}

		// Function to create new folder on the desired path.
		public object CreateFolder(string m_Folder)
		{
			object functionReturnValue = null;
			try
			{
				if (!Directory.Exists(m_Folder))
					Directory.CreateDirectory(m_Folder);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}


		// MAIN FUNCTION - to copy the ini files from the source to the destination.
		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public object CopyFile(string m_Source, string m_Destination = "")
		{
			object m_As;
			object functionReturnValue = null;
			try
			{
				m_Source = m_Source.Trim();
				m_As = Strings.Split(m_Source, ",");
				// The argument is "source,destination". The source is a name relative to the
				// application folder.
				m_Source = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_Destination = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));

				// Directory.Delete without recursion only removes an empty folder. A folder with
				// files in it throws, the exception is swallowed, and nothing is copied.
				if (Directory.Exists(m_Source))
					Directory.Delete(m_Source);
				else if (!File.Exists(m_Source))
				{
					Directory.CreateDirectory(m_Source);
				}

				// The destination is deleted first, so the copy below always writes a fresh file.
				if (Operators.CompareString(Microsoft.VisualBasic.FileSystem.Dir(m_Destination), "", false) != 0)
					FSO.DeleteFile(m_Destination, true);
				// The copy only happens when the source exists under the application folder and
				// the destination is absent.
				if (Operators.CompareString(Microsoft.VisualBasic.FileSystem.Dir(My.MyProject.Application.Info.DirectoryPath + "\\" + m_Source), "", false) != 0 & Operators.CompareString(Microsoft.VisualBasic.FileSystem.Dir(m_Destination), "", false) == 0)
					Microsoft.VisualBasic.FileSystem.FileCopy(My.MyProject.Application.Info.DirectoryPath + "\\" + m_Source, m_Destination);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}


		// Function to check a specific file physically exists or not & return the same if exists.
		[MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
		public string CheckFile(string m_File)
		{
			string functionReturnValue = null;
			try
			{
				m_File = m_File.Trim();
				// Dir returns an empty string when nothing matches, so any non-empty result means
				// the file exists. Only the file name, without a folder, is returned.
				if (Operators.CompareString(Microsoft.VisualBasic.FileSystem.Dir(m_File), "", false) != 0)
				{
					FSO.GetFile(m_File);
					functionReturnValue = FSO.GetFileName(m_File);
					m_File = "";
				}
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get the current status if Wodrd is in show all or not. Also turn off the Show All in Validate if the status was ON.
		public bool GetNonPrintingChar()
		{
			bool functionReturnValue;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			// ShowAll is read before it is switched off, so the caller sees the candidate's
			// setting. Later calls see false. There is no try block, so a missing document throws
			// to the caller.
			functionReturnValue = Conversions.ToBoolean(Interaction.IIf(MSWord.ActiveWindow.View.ShowAll, true, false));
			MSWord.ActiveWindow.View.ShowAll = false;
			functionReturnValue = functionReturnValue;
			return functionReturnValue;
		}

		public int ViewMode()
		{
			int functionReturnValue = 0;
			try
			{
				functionReturnValue = (int)modDeclarations.interop_MSWord.ActiveWindow.View.Type;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		public Int16 ColumnStyleSpacing()
		{
			Int16 functionReturnValue = default;
			try
			{
				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = (Int16)Math.Round(MSWord.PageSetup.TextColumns.Spacing);
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		public int ViewZoom()
		{
			int functionReturnValue = 0;
			try
			{
				// The zoom is read and then put back to 100, the value OpenMSWord sets. A second
				// call therefore returns 100.
				functionReturnValue = modDeclarations.interop_MSWord.ActiveWindow.View.Zoom.Percentage;
				modDeclarations.interop_MSWord.ActiveWindow.View.Zoom.Percentage = 100;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check if the current file has any links of pictures or not.
		public bool PictureReference()
		{
			bool functionReturnValue = false;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			return functionReturnValue;
		}

		// Function to check the background image path.
		public string PageBgPicture()
		{
			string functionReturnValue = null;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			return functionReturnValue;
		}

		// Function to count the shapes in the first header (watermark).
		public int RemoveWaterMark()
		{
			int functionReturnValue = 0;
			int WaterMark;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			Microsoft.Office.Interop.Word.Section SelectSection;
			Microsoft.Office.Interop.Word.HeaderFooter Section;
			Word.Shapes shpHeader = MSWord.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Shapes;
			// Returns the shape count of the first header of the first section. Every later header
			// and section is skipped by the early return.
			foreach (Microsoft.Office.Interop.Word.Section tempLoopVar_SelectSection in MSWord.Sections)
			{
				SelectSection = tempLoopVar_SelectSection;
				foreach (Microsoft.Office.Interop.Word.HeaderFooter tempLoopVar_Section in SelectSection.Headers)
				{
					Section = tempLoopVar_Section;
					WaterMark = Section.Shapes.Count;
					functionReturnValue = WaterMark;
					return functionReturnValue;
				}
			}
			return functionReturnValue;
		}

		// Function to count the photo rotaions.
		public int PictureRotation()
		{
			int functionReturnValue = 0;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			Microsoft.Office.Interop.Word.Section SelectSection;
			Microsoft.Office.Interop.Word.HeaderFooter Section;
			Microsoft.Office.Interop.Word.Shape Shape;
			Word.Shapes shpHeader = MSWord.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Shapes;
			foreach (Microsoft.Office.Interop.Word.Section tempLoopVar_SelectSection in MSWord.Sections)
			{
				SelectSection = tempLoopVar_SelectSection;
				foreach (Microsoft.Office.Interop.Word.HeaderFooter tempLoopVar_Section in SelectSection.Headers)
				{
					Section = tempLoopVar_Section;
					foreach (Microsoft.Office.Interop.Word.Shape tempLoopVar_Shape in Section.Shapes)
					{
						Shape = tempLoopVar_Shape;
						// Only the first shape of the first header is read. RotationZ is rounded
						// to whole degrees: 44.6 gives 45.
						functionReturnValue = Convert.ToInt32(Math.Round(Shape.ThreeD.RotationZ));
						functionReturnValue = functionReturnValue;
						return functionReturnValue;
					}
				}
			}
			return functionReturnValue;
		}

		// Function to check the footer page number.
		public object FooterPageNo()
		{
			object functionReturnValue = null;
			int Wmark = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Footers[Word.WdHeaderFooterIndex.wdHeaderFooterFirstPage].PageNumbers.Count;
			return functionReturnValue;
		}

		// Function to check whether the Bkground Images of the backgroudn can be printed or nbot
		public bool PrintBkGrdImages()
		{
			bool functionReturnValue;
			try
			{
				// The option is read and then cleared, so only the first call reflects the
				// candidate's setting. Any failure reports false.
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf(modDeclarations.interop_MSWord.Options.PrintBackgrounds, true, false));
				modDeclarations.interop_MSWord.Options.PrintBackgrounds = false;
				functionReturnValue = functionReturnValue;
			}
			catch (Exception ex)
			{
				functionReturnValue = false;
			}
			return functionReturnValue;
		}

		public bool WordPasteObject()
		{
			bool functionReturnValue = false;
			Microsoft.Office.Interop.Word.Document MSWord;
			try
			{
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			}
			catch (Exception ex)
			{
				functionReturnValue = false;
			}
			return functionReturnValue;
		}

		// Function to read the page break before setting of the selected paragraphs.
		public object InsertPageBreak()
		{
			object functionReturnValue = null;
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			string P = Conversions.ToString(MSWord.ActiveWindow.Selection.Paragraphs.PageBreakBefore);
			return functionReturnValue;
		}

		// Function to reset the default path.
		public bool DefaultSave(string strDefaultPath)
		{
			// The documents path and the argument are both lower-cased before they are compared.
			// The IIf result is passed through LCase by late binding and converted back to a
			// boolean.
			bool functionReturnValue = Conversions.ToBoolean(NewLateBinding.LateGet(null, typeof(Strings), "LCase", new object[] { Microsoft.VisualBasic.Interaction.IIf(Operators.CompareString(Strings.LCase(modDeclarations.interop_MSWord.Options.DefaultFilePath[Word.WdDefaultFilePath.wdDocumentsPath]), Strings.LCase(strDefaultPath), false) == 0, true, false) }, null, null, null));
			// The default path is reset after it is read, so a second call compares against the
			// reset value.
			modDeclarations.interop_MSWord.Options.DefaultFilePath[Word.WdDefaultFilePath.wdDocumentsPath] = @"c:\";
			return functionReturnValue;
		}

		// Function to get the first sentence of the document in lower case.
		public string InsertCopyRight()
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			return Strings.LCase(MSWord.Sentences[1].Text.ToString().Trim());
		}

		// Function to check hyphenation option
		public bool Hyphenation()
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			return MSWord.AutoHyphenation;
		}

		// Function to find the table options.
		public int TableCount()
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			return MSWord.Tables.Count;
		}

		// Function to check the text wrapping applied to the image or not.
		public bool PictureTextWrapping()
		{
			bool functionReturnValue = false;
			return functionReturnValue;
		}

		// Function to check the document font size.
		public float DocumentFontSize()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				return tempVar.Range(ref tempVar2, ref tempVar3).Font.Size;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the document has been applied with a boldface type or not.
		public bool DocumentBold()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((tempVar.Range(ref tempVar2, ref tempVar3).Font.Bold == -1), true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the document has been applied with a italic type or not.
		public bool DocumentItalic()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((tempVar.Range(ref tempVar2, ref tempVar3).Font.Italic == -1), true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the document has been applied with a Undeline type or not.
		public float DocumentIsUnderline()
		{
			float functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = (int)tempVar.Range(ref tempVar2, ref tempVar3).Font.Underline;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get the document text background color.
		public float DocumentTextBkColor()
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

			// Start the proper functionality of the function.
			Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
			object tempVar2 = Type.Missing;
			object tempVar3 = Type.Missing;
			return (int)tempVar.Range(ref tempVar2, ref tempVar3).HighlightColorIndex;
		}

		// Function to check if the document has been applied with a emboss type or not.
		public bool DocumentEmboss()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((tempVar.Range(ref tempVar2, ref tempVar3).Font.Emboss == -1), true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the document has been applied with a subscript type or not.
		public bool DocumentIsSubscript()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((tempVar.Range(ref tempVar2, ref tempVar3).Font.Subscript == -1), true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the document has been applied with a strikethrough type or not.
		public bool DocumentStrikeThrough()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf((tempVar.Range(ref tempVar2, ref tempVar3).Font.StrikeThrough == -1), true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the document has line numbering applied.
		public bool InsertLineNumbering()
		{
			Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
			// All three must hold: numbering is on (-1), it starts at 1, and it restarts on every
			// page.
			if (MSWord.PageSetup.LineNumbering.Active == -1 & MSWord.PageSetup.LineNumbering.StartingNumber == 1 & MSWord.PageSetup.LineNumbering.RestartMode == Word.WdNumberingRule.wdRestartPage)
				return true;
			else
			{
				return false;
			}
		}

		// Function to check if the shape's outline is visible.
		public bool RemoveShapeOutlineTextBox()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				functionReturnValue = Conversions.ToBoolean(Interaction.IIf(MSWord.ActiveWindow.Selection.ShapeRange.Line.Visible == Microsoft.Office.Core.MsoTriState.msoFalse, true, false));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to get the number of the cells of a row.
		public double CountCellsOfRow(Int16 m_Col)
		{
			double functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				functionReturnValue = MSWord.Tables[1].Rows[m_Col].Cells.Count;
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check header rows option
		public bool PrintHeaderRows()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// HeadingFormat is -1 when all rows repeat as headers, 0 when none do, and
				// wdUndefined when mixed. Anything other than 0 counts as true.
				functionReturnValue = MSWord.Tables[1].Rows.HeadingFormat != 0;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check track revisions option
		public bool TrackChanges()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = MSWord.TrackRevisions;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to full screen reading option
		public bool FullScreenReading()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = MSWord.ActiveWindow.View.ReadingLayout;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		//  function to find the web page layout.
		public string WebLayoutView()
		{
			string functionReturnValue = null;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = Conversions.ToString((int)MSWord.ActiveWindow.View.Type);
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check the line spacing applied before a paragraph.
		public float LineSpacingBefore(string m_line)
		{
			float functionReturnValue = 0;
			try
			{
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));

				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The same odd-paragraph mapping is used (line n reads paragraph 2n-1). Space
				// before is returned in points, rounded to 2 decimals, without dividing by 12.
				functionReturnValue = Convert.ToSingle(Math.Round(Convert.ToSingle(MSWord.Paragraphs[Convert.ToInt32(Math.Round(Conversions.ToDouble(m_line) * 2 - 1))].SpaceBefore), 2));
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check the line spacing applied after a paragraph.
		public float LineSpacingAfter(string m_line)
		{
			float functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Setting this function arguments.
				object m_As = Strings.Split(m_line, ",");
				m_line = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));

				// Start the proper functionality of the function.
				functionReturnValue = Convert.ToSingle(Math.Round(MSWord.Paragraphs[Convert.ToInt32(Math.Round(Conversions.ToDouble(m_line) * 2 - 1))].SpaceAfter, 2));
			}
			catch (Exception ex)
			{
				
			}

			return functionReturnValue;
		}

		// Function to check if the clip art has been inserted in the file or not.
		public bool InsertClipArt()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Only the first inline shape is checked. It is false when there is none, because
				// Item(1) throws.
				if (MSWord.InlineShapes.Item(1).Type == Word.WdInlineShapeType.wdInlineShapePicture)
					functionReturnValue = true;
				else
				{
					functionReturnValue = false;
				}
			}
			catch (Exception ex)
			{
				functionReturnValue = false;
			}
			return functionReturnValue;
		}

		// Function to check Remove border
		public bool RemoveAllTableBorder()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				if (MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderTop].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderLeft].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderBottom].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderRight].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderHorizontal].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderVertical].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderDiagonalDown].LineStyle == Word.WdLineStyle.wdLineStyleNone & MSWord.Tables[1].Borders[Word.WdBorderType.wdBorderDiagonalUp].LineStyle == Word.WdLineStyle.wdLineStyleNone)
					functionReturnValue = true;
				else
				{
					functionReturnValue = false;
				}
			}
			catch (Exception ex)
			{
				functionReturnValue = false;
			}
			return functionReturnValue;
		}

		// Function to find total number of table's row
		public string TableRowCount()
		{
			string functionReturnValue = null;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = Conversions.ToString(MSWord.Tables[1].Rows.Count);
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}
		// Function to find total number of table's Colums
		public string TableColumnsCount()
		{
			string functionReturnValue = null;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				functionReturnValue = Conversions.ToString(MSWord.Tables[1].Columns.Count);
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}
		// Function to find value of table cell with row number & column number are passed as parameter
		public string TableCellValue(string m_Row, byte m_Col = 0)
		{
			string functionReturnValue = null;
			try
			{
				object m_As = Strings.Split(m_Row, ",");
				m_Row = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_As = RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Row tempVar = MSWord.Tables[1].Rows[Conversions.ToInteger(m_Row)];
				// The cell is read as in CellValue. Here the second part of the argument is a
				// 0-based index into the cells, so "2,0" reads the first cell of row 2. This is
				// unlike CellValue, where the column is 1-based.
				functionReturnValue = tempVar.Cells[Conversions.ToInteger(m_As) + 1].Range.Text.TrimEnd('\r', '\a');
			}
			catch (Exception ex)
			{
				// "A" is returned on any failure, such as a missing comma part, a missing table or
				// an index past the end. It is a marker that callers can tell apart from real cell
				// text.
				functionReturnValue = "A";
			}

			return functionReturnValue;
		}

		// Function to check whether any art border is applied
		public bool ApplyAnyArtBorder()
		{
			bool functionReturnValue = false;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				int borderVisibility = (int)MSWord.Sections[1].Borders[Word.WdBorderType.wdBorderLeft].ArtStyle;
				// Art styles start at 1; 0 means none.
				if (borderVisibility > 0)
					functionReturnValue = true;
				else
				{
					functionReturnValue = false;
				}
			}
			catch (Exception ex)
			{
			}
			return functionReturnValue;
		}


		// Function to find out word items count
		public int WordShapeCount()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				functionReturnValue = MSWord.Shapes.Count;
			}
			catch (Exception ex)
			{
				functionReturnValue = 0;
			}
			return functionReturnValue;
		}


		// Function to find out text colomns count
		public int WordTextColoumnCount()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				functionReturnValue = MSWord.Application.Selection.PageSetup.TextColumns.Count;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}


		// Function to verify if the current sentence has page break applicable or not
		public int IsPageBreakEndDoc()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Selection Sel = MSWord.ActiveWindow.Selection;
				object w = 1;
				object textt = 1;
				// Same as IsPageBreak: this deletes one unit at the selection and returns the
				// count deleted. It is not a read-only probe.
				functionReturnValue = Conversions.ToInteger(Sel.Delete(ref w, ref textt));
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to check if the document contains any SmartArt.
		public int SmartArtRemove()
		{
			int functionReturnValue = 0;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// HasSmartArt is an MsoTriState; any nonzero value counts as present.
					if (Shape.HasSmartArt != 0)
					{
						functionReturnValue = 1;
						return functionReturnValue;
					}
				}
				functionReturnValue = 0;
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to hide the ribbon in Word.
		public int HideRibbon()
		{
			int functionReturnValue = 0;
			try
			{
				Microsoft.Office.Interop.Word.Window WindowObj;
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				WindowObj = MSWord.ActiveWindow;
				bool status;
				// Usable height is measured before and after toggling the ribbon. If the height
				// grew, the ribbon is now hidden and stays hidden. Otherwise it is toggled back to
				// its original state. The return value is always 0.
				var newHeight = WindowObj.UsableHeight;
				WindowObj.ToggleRibbon();
				var oldHieght = WindowObj.UsableHeight;
				// A larger UsableHeight after the toggle means the ribbon collapsed.
				if (newHeight < oldHieght)
					status = false;
				else
				{
					status = true;
					WindowObj.ToggleRibbon();
				}
			}
			catch (Exception ex)
			{
				
			}
			return functionReturnValue;
		}

		// Function to find out whether the document has more than one page.
		public bool TotalPages()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord;
				object dd = Type.Missing;
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.WdStatistic wordStatistic = Word.WdStatistic.wdStatisticPages;
				// Counting pages lets Word repaginate first. A one-page document gives false.
				int num = MSWord.ComputeStatistics(wordStatistic, ref dd);
				if (num > 1)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to verify if any kind of shape has any sort of rotation applied or not.
		public bool IsShapeRotated()
		{
			bool functionReturnValue = false;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// The first shape that is not at 0 degrees returns true. Only floating shapes
					// count; inline pictures do not.
					if (!(shape.Rotation == 0.0f))
					{
						functionReturnValue = true;
						return functionReturnValue;
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		// Function to verify if shape's transparency has been modified or not.
		public bool IsOpacityAdjusted()
		{
			bool functionReturnValue = false;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					if (!(shape.Fill.Transparency == 0.0f))
					{
						functionReturnValue = true;
						return functionReturnValue;
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}

			return functionReturnValue;
		}

		// Function to verify if shape's gradient has been modified or not
		public bool ShapeGradient()
		{
			bool functionReturnValue = false;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// GradientStyle is negative or 0 for non-gradient fills, so only positive
					// styles count.
					if ((int)shape.Fill.GradientStyle > 0)
					{
						functionReturnValue = true;
						return functionReturnValue;
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		// Function to remove the shape's gradient stopes.
		public bool RemoveShapeGradientStops()
		{
			bool functionReturnValue = false;
			try
			{
				foreach (Word.Shape shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		// Function to verify is the shape's gradient stope's brightness has been modified or not.
		public bool ShapeGradientStopsBrightness()
		{
			bool functionReturnValue = false;
			try
			{

				foreach (Microsoft.Office.Interop.Word.Shape shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// Brightness 0 means unchanged. Any shape with a lighter or darker fore colour
					// gives true.
					if (!(shape.Fill.ForeColor.Brightness == 0.0f))
					{
						functionReturnValue = true;
						return functionReturnValue;
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		// Function to check if the shape has been brought at the front or not.
		public bool ShapeBringToFront(string m_Name, byte m_count = 0)
		{
			try
			{
				object m_As = Strings.Split(m_Name, ",");
				m_Name = Conversions.ToString(NewLateBinding.LateIndexGet(m_As, new object[] { 0 }, null));
				m_count = Conversions.ToByte(NewLateBinding.LateIndexGet(m_As, new object[] { 1 }, null));
				// The topmost shape has ZOrderPosition equal to the shape count: with 3 shapes,
				// the front one is at 3.
				Int16 z_Pos = (Int16)modDeclarations.interop_MSWord.ActiveDocument.Shapes.Count;
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// Returns false when the named shape is the front one, and true otherwise. A
					// true result means it is not at the front.
					if (Operators.CompareString(Shape.Name, m_Name, false) == 0 & Shape.ZOrderPosition == z_Pos)
						return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to verify if the shape's outline is visible or not.
		public bool RemoveShapeOutline()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// Text boxes are left out here; RemoveTextBoxOutline covers them. The first
					// other shape without an outline gives true.
					if (!(Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox))
						if (Shape.Line.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
							return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to verify if the shape's outline is visible or not.
		public bool RemoveTextBoxOutline()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Shape.Line.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
							return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the text inside the text box is bold or not.
		public bool TextBoxTextBold()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// Returns false as soon as one text box is not fully bold. With no text boxes
					// at all the result is true.
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Shape.TextFrame.TextRange.Font.Bold == 0)
							return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the text inside the text box is underlined or not.
		public bool TextBoxTextUnderLine()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// The first text box with no underline gives false. With no text boxes the
					// result is true.
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Shape.TextFrame.TextRange.Font.Underline == Word.WdUnderline.wdUnderlineNone)
							return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the text inside the text box is italic or not.
		public bool TextBoxTextItalic()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Shape.TextFrame.TextRange.Font.Italic == 0)
							return false;
				}
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the given symbol is present in the document.
		public bool IsSymbolAdded(string symbol)
		{
			object arr;
			try
			{
				arr = Strings.Split(symbol, ",");
				symbol = Conversions.ToString(NewLateBinding.LateIndexGet(arr, new object[] { 0 }, null));
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = modDeclarations.interop_MSWord.ActiveDocument;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Only the first comma part is searched for, as a plain substring of the whole
				// document text.
				if (tempVar.Range(ref tempVar2, ref tempVar3).Text.Contains(symbol))
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to verify the shape type.
		public bool CheckShapeType(string shapeType)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Application.ActiveDocument.Shapes)
				{
					// Matches by shape name, for example "Oval 3" contains "Oval". Renaming a
					// shape changes the result.
					if (Shape.Name.Contains(shapeType))
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if the table contains any content or not.
		public bool TableContent()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// "\a" is Word's end-of-cell marker. It is removed so that an empty table,
					// made only of markers, counts as empty.
					if (Operators.CompareString(Table.Range.Text.Replace("\a", "").Trim(), "", false) != 0)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool TableTextFontSize()
		{
			int a;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					a = (int)Math.Round(Table.Range.Font.Size);
					// Table text other than 11 pt gives true. Mixed sizes return wdUndefined,
					// which also differs from 11.
					if (a != 11)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool TableTextColor()
		{
			int a;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					a = (int)Table.Range.Font.ColorIndex;
					// ColorIndex 0 is wdAuto. Any other colour, or mixed colours, counts as
					// changed.
					if (!(a == 0))
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool TableBkColor()
		{
			int a;
			try
			{
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// A shading index of 0 means wdAuto, that is, no fill.
					a = (int)Table.Shading.BackgroundPatternColorIndex;
					if (!(a == 0))
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int getMailWizardStatus()
		{
			int a = default;
			try
			{
				// State 0 is a normal document that is not set up for mail merge. The wizard step
				// is only read for a merge document, otherwise 0 is returned.
				if ((int)modDeclarations.interop_MSWord.ActiveDocument.MailMerge.State != 0)
					a = modDeclarations.interop_MSWord.ActiveDocument.MailMerge.WizardState;
				return a;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool ListofRecipients()
		{
			try
			{
				// Throws to the caller when the document has no data source.
				var RecipientsCnt = modDeclarations.interop_MSWord.ActiveDocument.MailMerge.DataSource.RecordCount;
				if (RecipientsCnt > 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool ListofAddressBlock()
		{
			try
			{
				// The count of merge fields, such as an address block, in the main document.
				var RecipientsCnt = modDeclarations.interop_MSWord.ActiveDocument.MailMerge.Fields.Count;
				if (RecipientsCnt > 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to Is Shape Filled
		public bool ISShapeFill(int fillType)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					if ((int)Shape.Fill.Type == fillType)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if textbox is filled
		public bool ISTextBoxFill(int fillType)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
					{
						if ((int)Shape.Fill.Type == fillType)
						{
							if (Shape.Fill.Type == Microsoft.Office.Core.MsoFillType.msoFillSolid)
							{
								// A solid fill of 16777215 (0xFFFFFF, white) does not count as
								// filled.
								if (!(Shape.Fill.ForeColor.RGB == 16777215))
									return true;
							}
							else
							{
								return true;
							}
						}
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if table has been inserted or not
		public bool IsTableInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (MSWord.Tables.Count > 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to check if table contains any border or not.
		public bool RemoveAllTablesBorder()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// True as soon as one table has no line style on all eight sides.
					if (Table.Borders[Word.WdBorderType.wdBorderTop].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderLeft].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderBottom].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderRight].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderHorizontal].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderVertical].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderDiagonalDown].LineStyle == Word.WdLineStyle.wdLineStyleNone & Table.Borders[Word.WdBorderType.wdBorderDiagonalUp].LineStyle == Word.WdLineStyle.wdLineStyleNone)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to verify for the table border collor
		public bool CheckTablesBorderColor()
		{
			try
			{
				foreach (object Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// True when this table has some border line. That table then passes only if
					// its inside border colour index is not 0 (wdAuto).
					if (Conversions.ToBoolean(Operators.NotObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderTop }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderLeft }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderBottom }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderRight }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderHorizontal }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderVertical }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderDiagonalDown }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderDiagonalUp }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)))))
					{
						if (Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[0], null, null, null), null, "InsideColorIndex", new object[0], null, null, null), 0, false))
							return true;
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		// Function to Check Table border's valiue
		public bool CheckTablesBorder()
		{
			try
			{
				foreach (object Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// True as soon as any table has at least one border side with a line style.
					if (Conversions.ToBoolean(Operators.NotObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.AndObject(Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderTop }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderLeft }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderBottom }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderRight }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderHorizontal }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderVertical }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderDiagonalDown }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)), Operators.CompareObjectEqual(NewLateBinding.LateGet(NewLateBinding.LateGet(Table, null, "Borders", new object[] { Word.WdBorderType.wdBorderDiagonalUp }, null, null, null), null, "LineStyle", new object[0], null, null, null), Word.WdLineStyle.wdLineStyleNone, false)))))
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool isTableTextBold()
		{
			try
			{
				int a;
				foreach (Microsoft.Office.Interop.Word.Table Table in modDeclarations.interop_MSWord.ActiveDocument.Tables)
				{
					// Bold is -1 for all bold, 0 for none, and wdUndefined when mixed. Any nonzero
					// value counts.
					a = Table.Range.Bold;
					if (a != 0)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool AlignRight()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Paragraph para in modDeclarations.interop_MSWord.ActiveDocument.Paragraphs)
				{
					if (para.Alignment == Word.WdParagraphAlignment.wdAlignParagraphRight)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool ISWaterMarkInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document doc = modDeclarations.interop_MSWord.ActiveDocument;
				foreach (Microsoft.Office.Interop.Word.Section section in doc.Sections)
				{
					foreach (Microsoft.Office.Interop.Word.HeaderFooter header in section.Headers)
					{
						foreach (Microsoft.Office.Interop.Word.Shape shape in header.Shapes)
						{
							// A WordArt (text effect) shape in any header of any section counts as
							// a watermark.
							if (shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextEffect)
								return true;
						}
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsImageInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document doc = modDeclarations.interop_MSWord.ActiveDocument;
				// Floating shapes are only searched when the document has no inline shapes. An
				// inline non-picture therefore hides a floating picture.
				if (doc.InlineShapes.Count > 0)
				{
					foreach (Microsoft.Office.Interop.Word.InlineShape inshape in doc.InlineShapes)
					{
						if (inshape.Type == Word.WdInlineShapeType.wdInlineShapePicture)
							return true;
					}
				}
				else if (doc.Shapes.Count > 0)
				{
					foreach (Microsoft.Office.Interop.Word.Shape shape in doc.Shapes)
					{
						if (shape.Type == Microsoft.Office.Core.MsoShapeType.msoPicture)
							return true;
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int IsTextInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;

				// Start the proper functionality of the function.
				Microsoft.Office.Interop.Word.WdStatistic arg1 = Word.WdStatistic.wdStatisticWords;
				object dd = Type.Missing;
				// The word count from Word's statistics; 0 means an empty document.
				object IsTextInserted = MSWord.ComputeStatistics(arg1, ref dd);
				return Conversions.ToInteger(IsTextInserted);
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsBulletsInDoc()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// ListType 0 means no list anywhere in the document range.
				int docBullet = (int)tempVar.Range(ref tempVar2, ref tempVar3).ListFormat.ListType;
				if (docBullet == 0)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsDocTextBold()
		{
			object dd;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Mixed bold gives wdUndefined, not 0, so any bold text makes this true.
				if (tempVar.Range(ref tempVar2, ref tempVar3).Font.Bold == 0)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsDocTextUnderLine()
		{
			object dd;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Underline is compared with none; mixed underlining gives wdUndefined and counts
				// as underlined.
				if (tempVar.Range(ref tempVar2, ref tempVar3).Font.Underline == Word.WdUnderline.wdUnderlineNone)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsDocTextItalic()
		{
			object dd;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// Mixed italic gives wdUndefined, not 0, so any italic text makes this true.
				if (tempVar.Range(ref tempVar2, ref tempVar3).Font.Italic == 0)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsTextBoxInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document doc;
				doc = modDeclarations.interop_MSWord.ActiveDocument;
				if (doc.Shapes.Count > 0)
				{
					foreach (Microsoft.Office.Interop.Word.Shape Shape in doc.Shapes)
					{
						if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
							return true;
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int ShapeInsertCount()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord;

				// Start the proper functionality of the function.
				Int16 shpCount = 0;
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// The shape count is narrowed to Int16.
				shpCount = (Int16)MSWord.Shapes.Count;
				return shpCount;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool AlignJustify()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Paragraph para in modDeclarations.interop_MSWord.ActiveDocument.Paragraphs)
				{
					if (para.Alignment == Word.WdParagraphAlignment.wdAlignParagraphJustify)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string DocumentFontName()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				Microsoft.Office.Interop.Word.Document tempVar = MSWord;
				object tempVar2 = Type.Missing;
				object tempVar3 = Type.Missing;
				// An empty string when the document mixes fonts.
				return tempVar.Range(ref tempVar2, ref tempVar3).Font.Name;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool AlignCenter()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Paragraph para in modDeclarations.interop_MSWord.ActiveDocument.Paragraphs)
				{
					if (para.Alignment == Word.WdParagraphAlignment.wdAlignParagraphCenter)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsImageLayoutChanged()
		{
			try
			{
				short a;
				Microsoft.Office.Interop.Word.Document MSWord;
				a = 0;
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				if (MSWord.Shapes.Count > 0)
				{
					foreach (Microsoft.Office.Interop.Word.Shape Shape in MSWord.Shapes)
					{
						// Any floating picture counts. An inline picture has no floating layout
						// and is not in Shapes.
						if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoPicture)
							return true;
					}
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsShapesGrouped()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord;

				// Start the proper functionality of the function.
				MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					// Only a group of more than one item counts.
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoGroup)
						if (Shape.GroupItems.Count > 1)
							return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string GetPageBgColor()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Word's RGB integer is passed straight to Color.FromArgb, so the name is built
				// from that raw value. Callers must compare it against names produced the same
				// way.
				return System.Drawing.Color.FromArgb(MSWord.Background.Fill.ForeColor.RGB).Name;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string ShapeColor(string m_shapeNo)
		{
			string functionReturnValue = "";
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					System.Drawing.Color objColor = System.Drawing.Color.FromArgb(Shape.Fill.ForeColor.RGB);
					// Shapes with fill 12419407 are skipped. The last shape with any other fill
					// colour decides the name, and the result is an empty string when all are
					// skipped.
					if (Shape.Fill.ForeColor.RGB != 12419407)
					{
						objColor = System.Drawing.Color.FromArgb(Shape.Fill.ForeColor.RGB);
						functionReturnValue = objColor.Name;
					}
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		public bool ShapeText()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// More than one character is required, because an empty text frame still holds
					// its paragraph mark. Text boxes are left out.
					if (!(Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox) & Shape.TextFrame.TextRange.Text.Count() > 1)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string ShapeTextColor(string clr)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveDocument.Shapes)
				{
					// Shapes with text are checked. The first text colour whose name differs from
					// clr is returned, otherwise clr. Shapes without a text frame throw.
					if (Shape.TextFrame.TextRange.Text.Count() > 1)
					{
						System.Drawing.Color objColor = System.Drawing.Color.FromArgb(Shape.TextFrame.TextRange.Font.Fill.ForeColor.RGB);
						if (Operators.CompareString(objColor.Name, clr, false) != 0)
							return objColor.Name;
					}
				}
				return clr;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool TextBoxFillRemoved()
		{
			bool functionReturnValue = false;
			try
			{
				if (modDeclarations.interop_MSWord.ActiveDocument.Shapes.Count > 0)
				{
					foreach (Microsoft.Office.Interop.Word.Shape shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
					{
						// There is no early exit, so any text box with a hidden fill sets true and
						// later boxes cannot clear it.
						if (shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox & shape.Fill.Visible == Microsoft.Office.Core.MsoTriState.msoFalse)
							functionReturnValue = true;
					}
				}
				else
				{
					functionReturnValue = false;
					return functionReturnValue;
				}
			}
			catch (Exception ex)
			{
				throw ex;
			}
			return functionReturnValue;
		}

		public bool TextBoxText()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Shape.TextFrame.TextRange.Text.Count() > 1)
							return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public double TextBoxTextFontSize(Int16 fontSize)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (!(Shape.TextFrame.TextRange.Font.Size == fontSize))
							return Shape.TextFrame.TextRange.Font.Size;
				}
				return fontSize;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string TextBoxTextFontName(string fontName)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (Operators.CompareString(Shape.TextFrame.TextRange.Font.Name, fontName, false) != 0)
							return Shape.TextFrame.TextRange.Font.Name;
				}
				return fontName;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public string TextBoxTextColor(string defaultColor)
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
					{
						System.Drawing.Color objColor = System.Drawing.Color.FromArgb(Shape.TextFrame.TextRange.Font.TextColor.RGB);
						// Returns the first text box colour name that differs from defaultColor.
						if (Operators.CompareString(objColor.Name, defaultColor, false) != 0)
							return objColor.Name;
					}
				}
				return defaultColor;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int TextBoxTextAlign()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if ((int)Shape.TextFrame.TextRange.ParagraphFormat.Alignment != 0)
							return (int)Shape.TextFrame.TextRange.ParagraphFormat.Alignment;
				}
				return 0;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int DocTextAlign()
		{
			try
			{
				// Alignment over all paragraphs; mixed alignment gives wdUndefined.
				return (int)modDeclarations.interop_MSWord.ActiveWindow.Document.Paragraphs.Alignment;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public int TextBoxRotation()
		{
			try
			{
				foreach (Microsoft.Office.Interop.Word.Shape Shape in modDeclarations.interop_MSWord.ActiveWindow.Document.Shapes)
				{
					if (Shape.Type == Microsoft.Office.Core.MsoShapeType.msoTextBox)
						if (!(Shape.Rotation == 0.0f))
							return Convert.ToInt32(Math.Round(Shape.Rotation));
				}
				return 0;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsTableOfContentInserted()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// Any table of contents makes this true.
				if (MSWord.TablesOfContents.Count == 0)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool DocMode(ref string ViewType)
		{
			try
			{
				// The enum name is compared, so ViewType must be written like "wdPrintView", not
				// as a number.
				if (Operators.CompareString(modDeclarations.interop_MSWord.ActiveWindow.View.Type.ToString(), ViewType, false) == 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsShapeInFooter()
		{
			try
			{
				// Only the primary footer of section 1 is counted.
				int a = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Footers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Shapes.Count;
				if (a != 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsShapeInHeader()
		{
			try
			{
				int a = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Shapes.Count;
				if (a != 0)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsCoverPage()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				// A different first-page header and footer, read as -1, is taken as the sign of a
				// cover page.
				if (MSWord.PageSetup.DifferentFirstPageHeaderFooter == -1)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsExcelImported()
		{
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				foreach (Microsoft.Office.Interop.Word.InlineShape Shape in modDeclarations.interop_MSWord.ActiveDocument.InlineShapes)
				{
					// Only embedded objects whose ProgID is exactly "Excel.Sheet.12" count; linked
					// or other Excel formats do not.
					if (Shape.Type == Word.WdInlineShapeType.wdInlineShapeEmbeddedOLEObject)
						if (Operators.CompareString(Shape.OLEFormat.ProgID, "Excel.Sheet.12", false) == 0)
							return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool DocLineSpacingAfter()
		{
			object dd;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				foreach (Microsoft.Office.Interop.Word.Paragraph para in MSWord.Paragraphs)
				{
					// True as soon as any paragraph has no space after.
					double a = para.SpaceAfter;
					if (a == 0.0)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool DocLineSpacingBefore()
		{
			object dd;
			try
			{
				Microsoft.Office.Interop.Word.Document MSWord = modDeclarations.interop_MSWord.ActiveDocument;
				foreach (Microsoft.Office.Interop.Word.Paragraph para in MSWord.Paragraphs)
				{
					// True as soon as any paragraph has no space before.
					double a = para.SpaceBefore;
					if (a == 0.0)
						return true;
				}
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsTextInHeader()
		{
			try
			{
				string header;
				header = modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Range.Text;
				if (!string.IsNullOrEmpty(header.TrimEnd('\r')))
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool GetFontWeightOfHeader()
		{
			try
			{
				short num;
				// -1 means the whole header is bold; mixed bold gives wdUndefined and counts as
				// not bold.
				num = (short)modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Range.Bold;
				if (num == -1)
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}

		public bool IsFonSizeChangedOfHeader(int font_Size)
		{
			try
			{
				Int16 size;
				// The size is rounded to whole points before comparing, so 10.5 pt becomes 10
				// (banker's rounding) and 11.5 pt becomes 12.
				size = (Int16)Math.Round(modDeclarations.interop_MSWord.ActiveDocument.Sections[1].Headers[Word.WdHeaderFooterIndex.wdHeaderFooterPrimary].Range.Font.Size);
				if (!(size == font_Size))
					return true;
				return false;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
	}
}
