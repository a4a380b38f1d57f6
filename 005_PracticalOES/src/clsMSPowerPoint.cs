/*
 * Drives PowerPoint through COM automation. It opens a presentation in a new PowerPoint instance,
 * answers many questions about the active presentation's slides, shapes, text, transitions and
 * view settings, and then closes PowerPoint or kills its processes. The open methods store the
 * application in the shared modDeclarations.interop_MSPowerPoint reference and the presentation in
 * the ppt field, and the query methods read through that shared reference's ActivePresentation or
 * ActiveWindow. Callers therefore open with OpenPPT or OpenPPTForDIY first, then query, then close
 * with the matching close method. Many queries take one comma-separated string such as
 * "slide,type" or "slide,shapePosition" and split it themselves. Failures are handled in three
 * ways: some methods swallow them and return a default, some rethrow, and a few have no handler at
 * all.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Principal;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Office.Core;
using Microsoft.Office.Interop.PowerPoint;
using PracticalOES.My;

namespace PracticalOES
{
    public partial class clsMSPowerPoint
    {
        /// <summary>
        /// Presentation opened by OpenPPT or OpenPPTForDIY and used again by the two close methods.
        /// The query methods never read it: they go through the shared application's
        /// ActivePresentation, so they see whichever presentation PowerPoint has active, which need
        /// not be this one.
        /// </summary>
        private Microsoft.Office.Interop.PowerPoint.Presentation ppt;

        public clsMSPowerPoint()
        {
        }

        /// <summary>
        /// Last-resort shutdown, called from ClosePPT's catch block. It ends every process named
        /// POWERPNT on the machine, not only the instance this class started, but does nothing when
        /// the shared application reference is null.
        /// </summary>
        private void AggresiveClosePPT()
        {
            try
            {
                // When no application reference was ever stored, the method returns without
                // touching any process.
                if (modDeclarations.interop_MSPowerPoint != null)
                {
                    // Process names are reported without the ".exe" extension, so the lookup uses
                    // the bare executable name. It returns an empty array when nothing matches.
                    Process[] processesByName = Process.GetProcessesByName("POWERPNT");
                    // The loop's upper bound is the process count minus one. With no matching
                    // process it is -1 and the loop body never runs. A Kill that throws ends the
                    // loop, so the remaining processes stay alive, and the exception is swallowed
                    // below.
                    int lastIndex = checked((int)Microsoft.VisualBasic.CompilerServices.Conversions.ToLong(processesByName.LongCount<Process>() - 1L));
                    for (int index = 0; index <= lastIndex; ++index)
                        processesByName[index].Kill();
                }
            }
            catch (Exception ex)
            {
                // SetProjectError followed at once by ClearProjectError records the exception in
                // the Visual Basic Err state and then clears it, so the failure is discarded and
                // the caller sees nothing. The same pair recurs throughout the class wherever an
                // error is swallowed.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Starts a new PowerPoint instance, shows it maximised and opens m_File read-only in a
        /// window, with the loading form shown while this runs. Every failure is swallowed, so the
        /// caller cannot tell from the call alone whether the file opened.
        /// </summary>
        public object OpenPPT(string m_File)
        {
            object result = null;
            try
            {
                // The loading form stays up while PowerPoint starts. The finally block hides it
                // whether opening succeeds or fails.
                MyProject.Forms.loading.Show();

                string userSid = WindowsIdentity.GetCurrent().User.Value;
                // Each call creates a fresh application through late-bound COM creation and
                // overwrites the shared reference. An instance started by an earlier call is then
                // no longer reachable through that reference, and ClosePPT will not quit it.
                modDeclarations.interop_MSPowerPoint = (Microsoft.Office.Interop.PowerPoint.Application)Interaction.CreateObject("PowerPoint.Application", "");
                // The window is maximised and made visible before the file opens, so the
                // presentation appears in a shown, full-size window.
                modDeclarations.interop_MSPowerPoint.WindowState = PpWindowState.ppWindowMaximized;
                modDeclarations.interop_MSPowerPoint.Visible = MsoTriState.msoTrue;
                // After the path come the ReadOnly, Untitled and WithWindow arguments. Here the
                // file opens read-only, keeps its own name and gets a document window. If Open
                // throws, ppt keeps whatever value it had before.
                this.ppt = modDeclarations.interop_MSPowerPoint.Presentations.Open(m_File, MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoTrue);
                // Activate brings the new PowerPoint window to the foreground over the calling
                // application.
                modDeclarations.interop_MSPowerPoint.Activate();
            }
            catch (Exception ex)
            {
                // Errors from starting PowerPoint or opening the file are recorded and then
                // cleared, so a missing file or a failed COM start leaves no trace for the caller.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            finally
            {
                MyProject.Forms.loading.Hide();
            }
            return result;
        }

        /// <summary>
        /// Follows the same steps as OpenPPT but opens the presentation for editing, which
        /// ClosePPTForDIY relies on when it saves the file back.
        /// </summary>
        public object OpenPPTForDIY(string m_File)
        {
            object result = null;
            try
            {
                // As in OpenPPT, the loading form is shown first and hidden in the finally block
                // regardless of outcome.
                MyProject.Forms.loading.Show();

                string userSid = WindowsIdentity.GetCurrent().User.Value;
                // A new application is created on every call, replacing the shared reference used
                // by all query methods.
                modDeclarations.interop_MSPowerPoint = (Microsoft.Office.Interop.PowerPoint.Application)Interaction.CreateObject("PowerPoint.Application", "");
                modDeclarations.interop_MSPowerPoint.WindowState = PpWindowState.ppWindowMaximized;
                modDeclarations.interop_MSPowerPoint.Visible = MsoTriState.msoTrue;
                // ReadOnly is msoFalse here, the only difference from OpenPPT. This lets edits
                // made in the window be written by the Save in ClosePPTForDIY.
                this.ppt = modDeclarations.interop_MSPowerPoint.Presentations.Open(m_File, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue);
                modDeclarations.interop_MSPowerPoint.Activate();
            }
            catch (Exception ex)
            {
                // Any failure to start PowerPoint or to open the file is discarded, just as in
                // OpenPPT.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            finally
            {
                MyProject.Forms.loading.Hide();
            }
            return result;
        }

        /// <summary>
        /// Orderly shutdown for a presentation opened by OpenPPT. It closes the presentation
        /// without a Save call, releases its COM wrapper, forces a collection, quits PowerPoint and
        /// clears the field. If any step throws, it falls back to killing every POWERPNT process.
        /// </summary>
        public object ClosePPT()
        {
            object result = null;
            try
            {
                // With no presentation open, Close and release are skipped, but PowerPoint is
                // still told to quit below.
                if (this.ppt != null)
                {
                    // No Save is called on this path, unlike ClosePPTForDIY, so this method itself
                    // writes nothing back to the file.
                    this.ppt.Close();
                    // ReleaseComObject drops the runtime wrapper's hold on the presentation, so
                    // this object no longer keeps it alive. The field is still set until the last
                    // step of the try.
                    Marshal.ReleaseComObject(this.ppt);
                }
                // Collect and then WaitForPendingFinalizers let other released runtime wrappers
                // finalise before Quit runs, so fewer COM references are left holding the
                // PowerPoint process open.
                GC.Collect();
                GC.WaitForPendingFinalizers();
                // If the shared reference is null, this call throws and the catch runs
                // AggresiveClosePPT, which then does nothing because of its own null guard.
                modDeclarations.interop_MSPowerPoint.Quit();
                // Reached only when every earlier step succeeded. After a failure, ppt still holds
                // the already-released presentation, and a later ClosePPT would try to close it
                // again.
                this.ppt = (Microsoft.Office.Interop.PowerPoint.Presentation)null;
            }
            catch (Exception ex)
            {
                // The error is recorded before escalation and cleared afterwards, so the caller
                // never sees it.
                ProjectData.SetProjectError(ex);
                // On any failure in the close sequence, the method escalates to killing all
                // POWERPNT processes.
                AggresiveClosePPT();
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Saves and closes the presentation opened by OpenPPTForDIY, releases it and quits
        /// PowerPoint. Unlike ClosePPT it has no null check and no process-killing fallback, so on
        /// failure PowerPoint can be left running.
        /// </summary>
        public object ClosePPTForDIY()
        {
            object result = null;
            try
            {
                // Save runs before Close so the edits are written to the file. If ppt is null, the
                // NullReferenceException is swallowed and no later step runs, including Quit.
                ppt.Save();
                ppt.Close();
                // The wrapper is released only after Close, because the presentation object is
                // still needed for Close.
                Marshal.ReleaseComObject((object)ppt);
                // The same collect-and-wait pairing as in ClosePPT, placed before Quit.
                GC.Collect();
                GC.WaitForPendingFinalizers();
                modDeclarations.interop_MSPowerPoint.Quit();
                // The field is cleared only on full success. After a failure the stale reference
                // stays in place.
                this.ppt = (Microsoft.Office.Interop.PowerPoint.Presentation)null;
            }
            catch (Exception ex)
            {
                // Failures are discarded without escalation, unlike ClosePPT, which kills the
                // processes.
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the slide count of the active presentation as a byte. The checked conversion
        /// throws OverflowException for more than 255 slides, and that is rethrown to the caller
        /// like any COM error, for example when no presentation is active.
        /// </summary>
        public byte TotalPages()
        {
            try
            {
                return checked((byte)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.Count);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // A bare throw after SetProjectError leaves the error recorded in the Err state
                // while the original exception propagates with its stack intact. Most methods from
                // IsSlideSizeChanged onward end the same way.
                throw;
            }
        }

        /// <summary>
        /// Returns the active window's ViewType as its enum integer. It returns 0 when PowerPoint
        /// has no active window or the call fails.
        /// </summary>
        public int ViewMode()
        {
            int viewType = 0;
            try
            {
                viewType = (int)modDeclarations.interop_MSPowerPoint.ActiveWindow.ViewType;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return viewType;
        }

        /// <summary>
        /// Returns the layout of the given slide as the decimal text of its PpSlideLayout value, so
        /// a number as text rather than a member name. It returns null when the slide number
        /// exceeds the slide count or any call fails. SlideLayout, further on, compares member
        /// names instead, so the two outputs are not interchangeable.
        /// </summary>
        public string PageLayoutPPT(byte m_slideNo)
        {
            string layout = null;
            try
            {
                // The byte is compared with the integer count. With 10 slides, 11 fails the guard
                // and yields null. Zero passes the guard, but Slides[0] throws and also yields
                // null.
                if (modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.Count >= m_slideNo)
                    layout = Microsoft.VisualBasic.CompilerServices.Conversions.ToString((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].Layout);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return layout;
        }

        /// <summary>
        /// True when the slide's transition advances on a timer. Any tri-state value other than
        /// msoFalse counts as true. A failed call gives false, the same answer as a slide without
        /// timing.
        /// </summary>
        public bool IsPageAutoTime(byte m_slideNo)
        {
            bool flag = false;
            try
            {
                // The slide number is boxed as a number, so the Slides indexer looks the slide up
                // by 1-based position.
                flag = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.AdvanceOnTime != MsoTriState.msoFalse;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return flag;
        }

        /// <summary>
        /// Returns the automatic-advance time, rounded to whole seconds, when timed advance is on,
        /// and -1 when it is off. It returns 0 when the slide cannot be read, so 0 means either a
        /// zero-second timer or a failure.
        /// </summary>
        public short PageDelay(byte m_slideNo)
        {
            short delay = 0;
            try
            {
                // The transition is fetched twice, once for the flag and once for the time.
                // Math.Round uses round-half-to-even, so 2.5 s gives 2 and 3.5 s gives 4. A time
                // beyond the short range throws and leaves the result at 0.
                if (modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.AdvanceOnTime != MsoTriState.msoFalse)
                    delay = checked((short)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.AdvanceTime));
                else
                {
                    // -1 is the "no timed advance" marker, kept apart from 0, which the catch
                    // leaves behind on errors.
                    delay = (short)-1;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return delay;
        }

        /// <summary>
        /// Returns the first slide of the configured slide-show range, narrowed to short with
        /// overflow checking. It returns 0 on any failure, for example with no active presentation.
        /// </summary>
        public short StartSlide()
        {
            short startingSlide = 0;
            try
            {
                startingSlide = checked((short)modDeclarations.interop_MSPowerPoint.ActivePresentation.SlideShowSettings.StartingSlide);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return startingSlide;
        }

        /// <summary>
        /// Returns the last slide of the configured slide-show range as short, by the same rules as
        /// StartSlide. It returns 0 on failure.
        /// </summary>
        public short EndSlide()
        {
            short endingSlide = 0;
            try
            {
                endingSlide = checked((short)modDeclarations.interop_MSPowerPoint.ActivePresentation.SlideShowSettings.EndingSlide);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return endingSlide;
        }

        /// <summary>
        /// Returns the name of the sound effect attached to the slide's transition. It returns null
        /// when the slide number is out of range or the sound effect cannot be read.
        /// </summary>
        public string PageSound(byte m_slideNo)
        {
            string name = null;
            try
            {
                name = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.SoundEffect.Name;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return name;
        }

        /// <summary>
        /// Returns the slide transition's EntryEffect as its enum integer. It returns 0 on failure,
        /// which cannot be told apart from an effect whose value is 0.
        /// </summary>
        public int PageTransition(byte m_slideNo)
        {
            int entryEffect = 0;
            try
            {
                entryEffect = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.EntryEffect;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return entryEffect;
        }

        /// <summary>
        /// Reads the Hidden flag of the slide's transition settings and turns any tri-state value
        /// other than msoFalse into true. It returns false on failure.
        /// </summary>
        public bool IsExcluded(byte m_slideNo)
        {
            bool flag = false;
            try
            {
                flag = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].SlideShowTransition.Hidden != MsoTriState.msoFalse;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return flag;
        }

        /// <summary>
        /// Reads the Caption of whatever control FindControl returns on the "Task Pane" command bar
        /// when every search criterion is left as Missing. It returns null when the bar is absent,
        /// when FindControl yields nothing (the null dereference is swallowed) or when any call
        /// fails.
        /// </summary>
        public string TaskPaneType()
        {
            string caption = null;
            try
            {
                // Missing.Value stands for an omitted optional COM argument. GetObjectValue only
                // copies boxed value types and leaves these references as they are.
                caption = modDeclarations.interop_MSPowerPoint.CommandBars["Task Pane"].FindControl(RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value), RuntimeHelpers.GetObjectValue(Missing.Value)).Caption;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return caption;
        }

        /// <summary>
        /// Reads the bullet type of the text currently selected in PowerPoint's active window, not
        /// of a numbered slide. It needs a text selection, and without one the call throws and the
        /// method returns 0.
        /// </summary>
        public short GetBulletType()
        {
            short bulletType = 0;
            try
            {
                // The enum is first taken as int and then narrowed to short with overflow
                // checking, so an out-of-range value also gives 0.
                bulletType = checked((short)(int)modDeclarations.interop_MSPowerPoint.ActiveWindow.Selection.TextRange.ParagraphFormat.Bullet.Type);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return bulletType;
        }

        /// <summary>
        /// The slide number arrives as text and is read with Conversion.Val, so "3" and "3abc" both
        /// reach slide 3. Empty text gives 0, which makes Slides[0] throw, and the method then
        /// returns null.
        /// </summary>
        public string SlideBkTexture(string m_slideNo)
        {
            string textureName = null;
            try
            {
                textureName = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Background.Fill.TextureName;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return textureName;
        }

        /// <summary>
        /// Returns the gradient style of the slide's background fill, narrowed to short. It returns
        /// 0 on any failure, including a bad slide number.
        /// </summary>
        public short SlideBkGradient(string m_slideNo)
        {
            short gradientStyle = 0;
            try
            {
                gradientStyle = checked((short)(int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Background.Fill.GradientStyle);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return gradientStyle;
        }

        /// <summary>
        /// Reads the zoom of the active window's view and narrows it to short. It returns 0 when
        /// there is no active window.
        /// </summary>
        public short SlideZoom()
        {
            short zoom = 0;
            try
            {
                zoom = checked((short)modDeclarations.interop_MSPowerPoint.ActiveWindow.View.Zoom);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return zoom;
        }

        /// <summary>
        /// Returns the footer's Visible tri-state, as an integer, for the slides in the active
        /// window's selection, not for a numbered slide. It returns 0 on failure, which is also the
        /// value for a hidden footer.
        /// </summary>
        public int HideFooter()
        {
            int visible = 0;
            try
            {
                visible = (int)modDeclarations.interop_MSPowerPoint.ActiveWindow.Selection.SlideRange.HeadersFooters.Footer.Visible;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return visible;
        }

        /// <summary>
        /// Returns the number of shapes on the slide. More than 255 shapes overflow the byte and,
        /// like any other failure, give 0.
        /// </summary>
        public byte ObjectTotal(byte m_slideNo)
        {
            byte total = 0;
            try
            {
                total = checked((byte)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)m_slideNo].Shapes.Count);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return total;
        }

        /// <summary>
        /// Counts the shapes of one type on one slide, where both values come packed in m_slideNo
        /// as "slide,type". The parsed type is also written back to the caller's m_Type through
        /// ref, so whatever value was passed in is replaced.
        /// </summary>
        public byte ObjectCount(string m_slideNo, [Optional] [DefaultParameterValue((byte)0)] ref byte m_Type)
        {
            byte total = 0;
            try
            {
                // The pieces are reached through late-bound indexing, which throws when a piece is
                // missing, and the catch then yields 0. For "2,5", piece 0 is "2" and piece 1 is
                // "5".
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                // Val keeps only the leading number, so "2 " and "2x" both give 2. The result is
                // turned back into text and read with Val again at every Slides lookup below.
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                // ToByte throws for non-numeric text or a value outside 0 to 255, and that is
                // swallowed below, giving 0.
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // The shape count is taken once, before the loop, and used as the loop bound.
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                int matches = 0;
                // Shapes are indexed from 1 to Count, as the COM collection requires. Every test
                // walks ActivePresentation.Slides[...].Shapes[...] again, so each shape costs
                // several COM calls.
                for (int index = 1; index <= count; ++index)
                {
                    // A shape is counted when its type equals m_Type.
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                        matches = checked(matches + 1);
                }
                // The count is narrowed to byte with overflow checking, so more than 255 matches
                // throws and gives 0.
                total = checked((byte)matches);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return total;
        }

        /// <summary>
        /// Returns the entry effect of the first shape on the slide that has the requested type and
        /// is animated. It returns -1 when no shape qualifies and 0 on any failure. The m_Type
        /// argument is overwritten by the type parsed from m_slideNo, so the value passed in is
        /// never used.
        /// </summary>
        public int ObjTransition(string m_slideNo, byte m_Type = 0)
        {
            int entryEffect = 0;
            try
            {
                // Expects "slide,type", parsed the same way as in ObjectCount.
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    // The non-short-circuit & evaluates both sides, so AnimationSettings.Animate
                    // is read for every shape, even those of another type. A shape whose animation
                    // settings cannot be read makes the whole call return 0.
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type & modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.Animate == MsoTriState.msoTrue)
                    {
                        entryEffect = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.EntryEffect;
                        // The first qualifying shape decides the result, and later shapes of the
                        // same type are not examined.
                        return entryEffect;
                    }
                }
                // Reached only when the loop found no animated shape of the type.
                entryEffect = -1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return entryEffect;
        }

        /// <summary>
        /// Returns the advance time, rounded to whole seconds, of the first shape that has the
        /// requested type, is animated and advances on a timer. It returns -1 when none qualifies
        /// and 0 on failure.
        /// </summary>
        public short ObjDelay(string m_slideNo, byte m_Type = 0)
        {
            short delay = 0;
            try
            {
                // Input format is "slide,type", and the parsed type replaces the m_Type argument.
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    // All three tests use the non-short-circuit &, so type, Animate and
                    // AdvanceMode are read for every shape. A shape whose animation settings
                    // cannot be read ends the search with 0.
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type & modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.Animate == MsoTriState.msoTrue & modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.AdvanceMode == PpAdvanceMode.ppAdvanceOnTime)
                    {
                        // Rounds half to even, so 1.5 s gives 2 and 0.5 s gives 0. A time beyond
                        // the short range throws and gives 0.
                        delay = checked((short)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.AdvanceTime));
                        return delay;
                    }
                }
                // -1 marks that no shape met all three conditions.
                delay = (short)-1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return delay;
        }

        /// <summary>
        /// Returns, as a short, the animation AdvanceMode of the first shape with the requested
        /// type, whether or not that shape is animated. It returns -1 when no shape has the type
        /// and 0 on failure.
        /// </summary>
        public short ObjWait(string m_slideNo, byte m_Type = 0)
        {
            short advanceMode = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    // Only the type is tested here, unlike ObjTransition and ObjDelay, which also
                    // require the shape to be animated.
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // The enum goes through int and is then narrowed to short with overflow
                        // checking.
                        advanceMode = checked((short)(int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AnimationSettings.AdvanceMode);
                        return advanceMode;
                    }
                }
                // -1 is returned only when the loop ends without a type match.
                advanceMode = (short)-1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return advanceMode;
        }

        /// <summary>
        /// Returns the font name of the first shape with the requested type. It returns an empty
        /// string when no shape has the type and null when a call fails, for example when a
        /// matching shape has no text frame.
        /// </summary>
        public string ObjFontName(string m_slideNo, byte m_Type = 0)
        {
            string str = null;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // Type 15 is read through TextEffect.FontName. Every other type goes
                        // through TextFrame.TextRange, so a matching shape without a text frame
                        // throws here.
                        str = (int)m_Type != 15 ? modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.Font.Name : modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextEffect.FontName;
                        return str;
                    }
                }
                // The empty string marks "no shape of this type", and the initial null is kept for
                // errors.
                str = "";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Returns the text of the first shape with the requested type from "slide,type". It
        /// returns an empty string when no shape matches and null on failure.
        /// </summary>
        public string GetObjText(string m_slideNo, byte m_Type = 0)
        {
            string str = null;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // The same routing as ObjFontName: type 15 reads TextEffect.Text, other
                        // types read the text frame's full text.
                        str = (int)m_Type != 15 ? modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.Text : modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextEffect.Text;
                        return str;
                    }
                }
                str = "";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Writes new text into the first shape of a type, with slide, type and text all packed in
        /// m_slideNo as "slide,type,text". The m_Type and m_String arguments are overwritten by the
        /// parsed pieces. Failures are swallowed and nothing is written.
        /// </summary>
        public object PutObjText(string m_slideNo, byte m_Type = 0, string m_String = "")
        {
            object result = null;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // Only the third piece becomes the text, so the text cannot contain commas:
                // "2,5,Hello, world" writes just "Hello". A missing third piece throws, and
                // nothing is written.
                m_String = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)2 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // Type 15 takes the text through TextEffect. Other types need a text
                        // frame, or the assignment throws and is swallowed.
                        if ((int)m_Type == 15)
                            modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextEffect.Text = m_String;
                        else
                            modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.Text = m_String;
                        // break stops after the first matching shape, so other shapes of the same
                        // type keep their text.
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the font size, rounded to a whole number, of the first shape with the requested
        /// type. It returns -1 when no shape matches and 0 on failure.
        /// </summary>
        public short ObjFontSize(string m_slideNo, byte m_Type = 0)
        {
            short fontSize = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // Type 15 reads TextEffect.FontSize, other types read the text frame font
                        // size. Rounding is half-to-even, so 10.5 pt gives 10 and 11.5 pt gives
                        // 12.
                        fontSize = (int)m_Type != 15 ? checked((short)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.Font.Size)) : checked((short)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextEffect.FontSize));
                        return fontSize;
                    }
                }
                // -1 marks the no-match case, distinct from the 0 left by errors.
                fontSize = (short)-1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return fontSize;
        }

        /// <summary>
        /// Returns the fill pattern of the first shape with the requested type. A type-15 match
        /// returns 0 without reading the fill, no match returns -1, and a failure returns 0.
        /// </summary>
        public int ObjBkPattern(string m_slideNo, byte m_Type = 0)
        {
            int pattern = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // Only other types read Fill.Pattern. For type 15 the method returns at
                        // once with pattern still 0.
                        if ((int)m_Type != 15)
                            pattern = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Fill.Pattern;
                        return pattern;
                    }
                }
                // -1 means no shape on the slide had the type.
                pattern = -1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return pattern;
        }

        /// <summary>
        /// Returns the fill gradient style of the first shape with the requested type, by the same
        /// rules as ObjBkPattern: 0 for a type-15 match or a failure, and -1 for no match.
        /// </summary>
        public int ObjBkGradient(string m_slideNo, byte m_Type = 0)
        {
            int gradientStyle = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // For type 15 the fill is not read, and the early return gives 0.
                        if ((int)m_Type != 15)
                            gradientStyle = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Fill.GradientStyle;
                        return gradientStyle;
                    }
                }
                gradientStyle = -1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return gradientStyle;
        }

        /// <summary>
        /// Returns the fill texture name of the first shape with the requested type. A type-15
        /// match or a failure gives null, and no match gives the text "-1".
        /// </summary>
        public string ObjBkTexture(string m_slideNo, byte m_Type = 0)
        {
            string str = null;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // For type 15 the early return hands back null, because str was never
                        // assigned.
                        if ((int)m_Type != 15)
                            str = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Fill.TextureName;
                        return str;
                    }
                }
                // The numeric no-match marker -1 is turned into the string "-1" so this method
                // follows the same convention as its numeric siblings.
                str = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(-1);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Returns the AutoShapeType of the first shape with the requested type. It returns 0 for a
        /// type-15 match or a failure and -1 when no shape has the type.
        /// </summary>
        public int ObjAutoshape(string m_slideNo, byte m_Type = 0)
        {
            int autoShapeType = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type)
                    {
                        // The auto-shape type is read only for types other than 15.
                        if ((int)m_Type != 15)
                            autoShapeType = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AutoShapeType;
                        return autoShapeType;
                    }
                }
                autoShapeType = -1;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return autoShapeType;
        }

        /// <summary>
        /// Returns the slide's footer text with surrounding white space trimmed. It returns an
        /// empty string on any failure, such as a bad slide number.
        /// </summary>
        public string FooterText(string m_slideNo)
        {
            string str;
            try
            {
                str = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].HeadersFooters.Footer.Text.Trim();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // Unlike most early methods, this one sets an explicit fallback inside the catch,
                // because str has no initial value.
                str = "";
                ProjectData.ClearProjectError();
            }
            return str;
        }

        /// <summary>
        /// Returns the slide's SlideNumber property for the slide at the given position. There is
        /// no handler, so any COM error, including a bad slide number, reaches the caller.
        /// </summary>
        public int SlideNumbers(string m_slideNo)
        {
            return modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].SlideNumber;
        }

        /// <summary>
        /// Returns the trimmed text of the slide's first comment, with the Comments collection
        /// indexed from 1. There is no handler, so a slide without comments throws to the caller.
        /// </summary>
        public string Comment(string m_slideNo)
        {
            return modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Comments[1].Text.Trim();
        }

        /// <summary>
        /// Returns the page-setup slide orientation as its enum integer. Errors propagate to the
        /// caller.
        /// </summary>
        public int SlideOrientation()
        {
            return (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.PageSetup.SlideOrientation;
        }

        /// <summary>
        /// Returns the slide's current shape count and does not change the slide. Errors propagate
        /// to the caller.
        /// </summary>
        public int DeleteObject(string m_slideNo)
        {
            return modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
        }

        /// <summary>
        /// Returns the AutoShapeType of the slide's first shape as decimal text. It throws to the
        /// caller when the slide has no shapes or when the first shape has no auto-shape type to
        /// read.
        /// </summary>
        public string ThemeColorScheme(string m_slideNo)
        {
            return Microsoft.VisualBasic.CompilerServices.Conversions.ToString((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)1].AutoShapeType);
        }

        /// <summary>
        /// Reduces the presentation's SnapToGrid tri-state to a bool: any non-zero value becomes 1
        /// and then true, and zero becomes false. IIf evaluates both branches, which is harmless
        /// here because both are constants.
        /// </summary>
        public bool SnapToGrid()
        {
            return Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(Interaction.IIf((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.SnapToGrid != 0, (object)1, (object)0));
        }

        public string SlideBkPattern(string m_slideNo)
        {
            string pattern = null;
            return pattern;
        }

        /// <summary>
        /// Selects a shape given by position in "slide,shapePosition" and, if it is SmartArt,
        /// returns the AutoShapeType of its last group item. It returns 0 for shapes that are not
        /// SmartArt and on failure. The selection it makes stays visible in PowerPoint afterwards.
        /// </summary>
        public int ObjSmartArt(string m_slideNo)
        {
            int result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                // Piece 0 is kept as text, and Val is applied only at each Slides lookup.
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
                // The second piece is a shape position here, not a type. ToInteger throws for
                // non-numeric text, which gives 0.
                int index = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // The slide is selected before the shape so the shape belongs to the slide shown
                // in the active window, where Shape.Select can act on it. This needs a document
                // window showing slides.
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Select();
                // The msoTrue argument replaces any existing selection, so ShapeRange[1] below is
                // this shape.
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Select(MsoTriState.msoTrue);
                // The shape is read back from the window's selection rather than from the Shapes
                // collection.
                Microsoft.Office.Interop.PowerPoint.Shape shape = modDeclarations.interop_MSPowerPoint.ActiveWindow.Selection.ShapeRange[(object)1];
                result = 0;
                if (shape.Type == MsoShapeType.msoSmartArt)
                {
                    // For a SmartArt shape, GroupItems holds its parts. Each pass overwrites
                    // result, so with three items the value returned is item 3's type.
                    long itemCount = (long)shape.GroupItems.Count;
                    for (long itemIndex = 1L; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1L))
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                        result = (int)item.AutoShapeType;
                        item = null;
                    }
                }

                shape = null;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = 0;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Adds up the AutoShapeType values of every shape of the requested type, from
        /// "slide,type", skipping type 15. It returns 0 when nothing matches.
        /// </summary>
        public int ObjAutoshapeNew(string m_slideNo, byte m_Type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    // The && makes the type-15 check redundant after a match only in cost: shapes
                    // of type 15 are never added.
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_Type && (int)m_Type != 15)
                    {
                        // Two matching shapes with auto-shape types 1 and 5 give 6. Because result
                        // is declared outside the try, an exception midway, including overflow,
                        // returns the sum reached so far.
                        result = checked(result + (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].AutoShapeType);
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Selects the slide and its title placeholder, then reads the line spacing within
        /// paragraphs from the selected text. It returns 0 when the slide has no title placeholder
        /// or any call fails, and it leaves the title selected.
        /// </summary>
        public float LineSpacing(string m_SlideNo)
        {
            float spaceWithin = 0f;
            try
            {
                // Selecting the slide first brings it into the active window, so the title
                // selection can act on it.
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Select();
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Shapes.Title.Select(MsoTriState.msoTrue);
                // The value comes from the window's selection, so it depends on both Select calls
                // above having succeeded.
                spaceWithin = modDeclarations.interop_MSPowerPoint.ActiveWindow.Selection.TextRange.ParagraphFormat.SpaceWithin;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return spaceWithin;
        }

        /// <summary>
        /// Selects the slide's title placeholder and returns its TextEffect text, trimmed. It
        /// returns null when there is no title or a call fails.
        /// </summary>
        public string FindWord(string m_SlideNo)
        {
            string result = null;
            try
            {
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Select();
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Shapes.Title.Select(MsoTriState.msoTrue);
                // The title is read directly from the Shapes collection, so the selection above
                // affects only what the user sees.
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Shapes.Title.TextEffect.Text.Trim();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Takes the same steps as FindWord, kept as a separate entry point with the same
        /// null-on-failure result.
        /// </summary>
        public string FindWordPPT(string m_SlideNo)
        {
            string result = null;
            try
            {
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Select();
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Shapes.Title.Select(MsoTriState.msoTrue);
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_SlideNo)].Shapes.Title.TextEffect.Text.Trim();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the shadow Style of the first shape with the requested type, from "slide,type".
        /// It returns 0 for a type-15 match, no match or a failure, with no -1 marker, unlike its
        /// siblings.
        /// </summary>
        public int PictureEffectShadow(string m_slideNo, byte m_type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_type)
                    {
                        if ((int)m_type != 15)
                            result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Shadow.Style;
                        // break ends the loop after the first type match whether or not the style
                        // was read.
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the ShapeStyle of the first shape with the requested type. It returns 0 for a
        /// type-15 match, no match or a failure.
        /// </summary>
        public int PictureStyle(string m_slideNo, byte m_type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_type)
                    {
                        if ((int)m_type != 15)
                            result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].ShapeStyle;
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Finds the shape whose text exactly equals the text in "slide,text" and returns its
        /// WordArt format as an integer, or -1 when no shape matches or a call fails.
        /// </summary>
        public int WordArtStyle(string strParaVal)
        {
            int result;
            int wordArtStyle = -1;
            // Parsing happens before the try, so input without a comma throws
            // IndexOutOfRange-style errors straight to the caller instead of giving -1.
            object parts = Strings.Split(strParaVal, ",", -1, CompareMethod.Binary);
            // Piece 0 is kept as text, and Val is applied at each Slides lookup.
            string slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
            string text = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
            try
            {
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    // The comparison is exact and case-sensitive, with the text-compare flag
                    // false. Reading TextEffect.Text from a shape that cannot supply it throws,
                    // ending the search with -1 even if a later shape would have matched.
                    if (Operators.CompareString(modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(slideNo)].Shapes[(object)index].TextEffect.Text, text, false) == 0)
                    {
                        // The font object is held as object and read late-bound below.
                        object font = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(slideNo)].Shapes[(object)index].TextFrame2.TextRange.Font;
                        // WordArtFormat is looked up by name at run time and converted to int. A
                        // failure here gives -1.
                        wordArtStyle = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateGet(font, (Type)null, "WordArtFormat", new object[0], (string[])null, (Type[])null, (bool[])null));
                        break;
                    }
                }
                // Still -1 when the loop finished without a text match.
                result = wordArtStyle;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = wordArtStyle;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns 1 when a shape of the requested type on the slide has trimmed text equal to the
        /// trimmed expected text, and the case label is one of four accepted spellings. Otherwise
        /// it returns 0.
        /// </summary>
        public int CheckFontCase(string m_slideNo, byte m_type = 0)
        {
            int result;
            int matched = 0;
            try
            {
                // Expects four pieces, "slide,caseName,type,expectedText", for example
                // "1,UpperCase,5,HELLO WORLD". This split uses a typed array, so fewer pieces
                // throw IndexOutOfRangeException, which gives 0.
                string[] array = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(array[0]));
                string caseName = array[1];
                m_type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(array[2]);
                // The expected text is the fourth piece only, so it cannot contain commas.
                string expectedText = array[3];
                string shapeText = "";
                int count = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.Count;
                for (int index = 1; index <= count; ++index)
                {
                    if ((int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Type == (int)m_type)
                    {
                        // TextFrame2 is used here. A matching shape without text throws and ends
                        // the method with the current value of matched.
                        shapeText = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame2.TextRange.Text.ToString();
                        // The label is only checked against four exact spellings and never changes
                        // the shape text, so "uppercase" in lower case fails. The text test is an
                        // exact, case-sensitive match after trimming. | evaluates all four label
                        // tests.
                        if ((Operators.CompareString(caseName, "UpperCase", false) == 0 | Operators.CompareString(caseName, "LowerCase", false) == 0 | Operators.CompareString(caseName, "Capitalize Each Word", false) == 0 | Operators.CompareString(caseName, "Toggle Case", false) == 0) && Operators.CompareString(shapeText.Trim(), expectedText.Trim(), false) == 0)
                        {
                            // There is no break: once set to 1 it stays 1, and later shapes cannot
                            // clear it.
                            matched = 1;
                        }
                    }
                }
                result = matched;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = matched;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the name of the design template attached to the active presentation. It returns
        /// null on failure.
        /// </summary>
        public string SliedTemplateName()
        {
            string templateName = null;
            try
            {
                templateName = modDeclarations.interop_MSPowerPoint.ActivePresentation.TemplateName;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return templateName;
        }

        /// <summary>
        /// Returns the background fill's BackColor as an Office RGB integer, with red in the low
        /// byte, so pure red is 255. It returns 0 on failure, the same value as black.
        /// </summary>
        public int SliedBkColorRGB(string m_slideNo)
        {
            int rgb = 0;
            try
            {
                rgb = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Background.Fill.BackColor.RGB;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return rgb;
        }

        /// <summary>
        /// Returns the rotation, in whole degrees, of the shape at a position given as
        /// "slide,shapePosition". It selects the slide on the way and returns 0 on failure, the
        /// same as an unrotated shape.
        /// </summary>
        public int ObjImageRotation(string m_slideNo)
        {
            int result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
                int index = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // Selecting the slide changes the visible slide in PowerPoint but is not needed
                // for the read below, which goes through the Shapes collection.
                modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Select();
                // Rounds half to even, so 44.5 degrees gives 44 and 45.5 gives 46.
                result = checked((int)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].Rotation));
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = 0;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True only when the bullet type of the whole text of the shape at "slide,shapePosition"
        /// is the unnumbered kind. Numbered, none, mixed and failures all give false.
        /// </summary>
        public bool IsBulletTypeNumUnNum(string m_slideNo)
        {
            bool result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
                int index = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.ParagraphFormat.Bullet.Type == PpBulletType.ppBulletUnnumbered;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when some shape on the slide in "slide,shapeName" has exactly that name. It returns
        /// false when none does or on any failure.
        /// </summary>
        public bool GetShFileName(string m_slideNo)
        {
            bool result = false;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
                // The name is the second piece only, so a shape name containing a comma can never
                // match.
                string text = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The comparison is case-sensitive, so "Picture 1" does not match "picture
                        // 1".
                        if (Operators.CompareString(shape.Name, text, false) == 0)
                        {
                            result = true;
                            break;
                        }
                        // Reset on each pass that does not match, so only the break path leaves
                        // result true.
                        result = false;
                    }
                }
                finally
                {
                    // The enumerator of a COM collection may implement IDisposable. This check
                    // disposes it when it does, even after break or an exception, and the same
                    // pattern closes every enumeration below.
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the shape at the position in "slide,shapePosition" has empty TextEffect text.
        /// It returns false when the text is non-empty or the read fails.
        /// </summary>
        public bool DeleteObjText(string m_slideNo, byte m_Type = 0)
        {
            bool result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // The second piece is used as a 1-based shape position here, not as a type: the
                // boxed byte makes the Shapes indexer select by position.
                string text = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextEffect.Text;
                // Only the exact empty string counts, so text made only of spaces gives false.
                result = Operators.CompareString(text, "", false) == 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the TextEffect of the shape at "slide,shapePosition" is bold. Any tri-state
        /// value other than zero (msoFalse) counts as bold. It returns false on failure.
        /// </summary>
        public bool ObjTextIsBold(string m_slideNo, byte m_Type = 0)
        {
            bool result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                // The second piece selects the shape by position, as in DeleteObjText.
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextEffect.FontBold != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the reflection type applied to the text, through TextFrame2, of the shape at
        /// "slide,shapePosition". It returns 0 on failure, which cannot be told apart from a
        /// reflection type of 0.
        /// </summary>
        public int ObjTextReflection(string m_slideNo, byte m_Type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextFrame2.TextRange.Font.Reflection.Type;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the TextFrame2 font of the shape at "slide,shapePosition" has any non-zero
        /// strikethrough value. It returns false on failure.
        /// </summary>
        public bool ObjTextIsStrikeThorugh(string m_slideNo, byte m_Type = 0)
        {
            bool result = false;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextFrame2.TextRange.Font.StrikeThrough != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the character spacing of the shape's TextFrame2 text, rounded half-to-even to an
        /// integer. It returns 0 on failure.
        /// </summary>
        public int ObjTextCharSpacing(string m_slideNo, byte m_Type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = checked((int)Math.Round((double)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextFrame2.TextRange.Font.Spacing));
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the shape's TextFrame2 font italic setting is non-zero. It returns false on
        /// failure.
        /// </summary>
        public bool ObjTextIsItalic(string m_slideNo, byte m_Type = 0)
        {
            bool result = false;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextFrame2.TextRange.Font.Italic != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True only when the bullet type of the whole text of the shape at "slide,shapePosition"
        /// is none. Any other type, or a failure, gives false.
        /// </summary>
        public bool IsBulletTypeNone(string m_slideNo)
        {
            bool result;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null));
                int index = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)index].TextFrame.TextRange.ParagraphFormat.Bullet.Type == PpBulletType.ppBulletNone;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                result = false;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the slide's footer placeholder is visible, meaning its tri-state is non-zero.
        /// It returns false on failure, for example for a bad slide number.
        /// </summary>
        public bool FooterTextVisible(string m_slideNo)
        {
            bool result = false;
            try
            {
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].HeadersFooters.Footer.Visible != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the slide shows its slide-number placeholder. It returns false on failure.
        /// </summary>
        public bool SlideNumberVisible(string m_slideNo)
        {
            bool result = false;
            try
            {
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].HeadersFooters.SlideNumber.Visible != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the slide shows its date-and-time placeholder. It returns false on failure.
        /// </summary>
        public bool SlideDateAndTimeVisible(string m_slideNo)
        {
            bool result = false;
            try
            {
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].HeadersFooters.DateAndTime.Visible != 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the Office RGB text colour, with red in the low byte, of the shape at
        /// "slide,shapePosition". It returns 0 on failure, the same as black text.
        /// </summary>
        public int ObjTextColor(string m_slideNo, byte m_Type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].TextFrame.TextRange.Font.Color.RGB;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the reflection type of the shape itself, not of its text, for
        /// "slide,shapePosition". It returns 0 on failure.
        /// </summary>
        public int ImageReflection(string m_slideNo, byte m_Type = 0)
        {
            int result = 0;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].Reflection.Type;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// True when the glow radius of the shape at "slide,shapePosition" is above zero. It
        /// returns false on failure.
        /// </summary>
        public bool ObjTextGlow(string m_slideNo, byte m_Type = 0)
        {
            bool result = false;
            try
            {
                object parts = Strings.Split(m_slideNo, ",", -1, CompareMethod.Binary);
                m_slideNo = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(Conversion.Val(RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))));
                m_Type = Microsoft.VisualBasic.CompilerServices.Conversions.ToByte(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                result = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(m_slideNo)].Shapes[(object)m_Type].Glow.Radius > 0f;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
            }
            return result;
        }

        /// <summary>
        /// Returns the page-setup slide size as its enum integer. Errors are recorded and rethrown.
        /// </summary>
        public int IsSlideSizeChanged()
        {
            try
            {
                return (int)modDeclarations.interop_MSPowerPoint.ActivePresentation.PageSetup.SlideSize;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw;
            }
        }

        /// <summary>
        /// True as soon as a picture shape is found on the slide at the given position, and false
        /// when there is none. Errors, including a bad slide number, are rethrown.
        /// </summary>
        public bool IsImageInserted(int slideNo)
        {
            try
            {
                // The int is boxed, so the slide is looked up by 1-based position.
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        if (shape.Type == MsoShapeType.msoPicture)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                // Reached only after every shape on the slide was checked without finding a
                // picture.
                return false;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw;
            }
        }

        /// <summary>
        /// Unlike its neighbours, this takes the slide as a string; its number is read from it, so
        /// the Slides indexer looks the slide up by position and not by name.
        /// </summary>
        public bool TextBoxTextAlignmentJustify(string slideNo)
        {
            try
            {
                // Val turns "2", "2.0" or "2x" into 2.0, and the boxed double then looks the slide
                // up by position.
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Conversion.Val(slideNo)];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The && short-circuits, so TextEffect is read only for text boxes. The
                        // first text box with word-justified alignment ends the search with true.
                        if (shape.Type == MsoShapeType.msoTextBox && shape.TextEffect.Alignment == MsoTextEffectAlignment.msoTextEffectAlignmentWordJustify)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any text box on the slide at the given position has centred TextEffect
        /// alignment. It returns false otherwise, and errors propagate.
        /// </summary>
        public bool TextBoxTextAlignmentCenter(int slideNo)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The same short-circuit as the justify check: other shape types are never
                        // asked for their TextEffect.
                        if (shape.Type == MsoShapeType.msoTextBox && shape.TextEffect.Alignment == MsoTextEffectAlignment.msoTextEffectAlignmentCentered)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when the slide at the given position holds a text box that has a text frame
        /// containing at least one character. Errors propagate.
        /// </summary>
        public bool IsTextBoxTextInserted(int slideNo)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // Inside the parentheses the non-short-circuit & evaluates both the
                        // HasTextFrame test and the text length for every text box.
                        if (shape.Type == MsoShapeType.msoTextBox && (shape.HasTextFrame == MsoTriState.msoTrue & shape.TextFrame.TextRange.Text.Length > 0))
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape other than a picture on the slide has its outline hidden. Errors
        /// propagate.
        /// </summary>
        public bool RemoveShapeOutline(int slideNo)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The && skips pictures before Line is read, so a picture's outline never
                        // counts.
                        if (shape.Type != MsoShapeType.msoPicture && shape.Line.Visible == MsoTriState.msoFalse)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,rgb" and returns true as soon as a text box on that slide has a text colour
        /// different from the given Office RGB integer. It returns false when all text boxes match
        /// or there are none.
        /// </summary>
        public bool SlideTextBoxTextColor(string slideNoTextColor)
        {
            try
            {
                // String.Split on a comma gives the same pieces as Strings.Split. GetObjectValue
                // leaves the array reference unchanged.
                object parts = RuntimeHelpers.GetObjectValue(slideNoTextColor.Split(new char[]
                {
                    ','
                }));
                // ToInteger is used here instead of Val, so "2x" throws rather than reading 2, and
                // the exception propagates.
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The expected colour is parsed again for each text box. It must be a
                        // decimal Office RGB value, such as "255" for pure red.
                        if (shape.Type == MsoShapeType.msoTextBox && shape.TextFrame.TextRange.Font.Color.RGB != Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null)))
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,size" and returns true as soon as a text box on that slide has a font size
        /// different from the given integer.
        /// </summary>
        public bool SlideTextBoxFontSize(string slideNoFontSize)
        {
            try
            {
                object parts = RuntimeHelpers.GetObjectValue(slideNoFontSize.Split(new char[]
                {
                    ','
                }));
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The size is compared as a double with the integer, so a text box at 10.5
                        // pt never equals any integer and always counts as different.
                        if (shape.Type == MsoShapeType.msoTextBox && !((double)shape.TextFrame.TextRange.Font.Size == (double)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null))))
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,fontName" and returns true as soon as a text box on that slide uses a
        /// different font name.
        /// </summary>
        public bool SlideTextBoxFontFamily(string slideNoFamily)
        {
            try
            {
                object parts = RuntimeHelpers.GetObjectValue(slideNoFamily.Split(new char[]
                {
                    ','
                }));
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // Object comparison with text-compare off is case-sensitive, so "arial"
                        // counts as different from "Arial".
                        if (shape.Type == MsoShapeType.msoTextBox && Operators.ConditionalCompareObjectNotEqual((object)shape.TextFrame.TextRange.Font.Name, RuntimeHelpers.GetObjectValue(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null)), false))
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape other than a picture on the slide at the given position is flipped
        /// vertically. Errors propagate.
        /// </summary>
        public bool IsShapeFlipVertical(int slideNo)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        if (shape.Type != MsoShapeType.msoPicture && shape.VerticalFlip == MsoTriState.msoTrue)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,fillType" and returns true when at least one shape on the slide that is
        /// neither a picture nor a text box has a fill type equal to the given integer. Errors
        /// propagate.
        /// </summary>
        public bool IsSlideNoShapeFill(string SlideNofillType)
        {
            bool result;
            try
            {
                // Set inside the try so the variable is definitely assigned before the loop.
                result = false;
                object parts = RuntimeHelpers.GetObjectValue(SlideNofillType.Split(new char[]
                {
                    ','
                }));
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // The two type tests are joined by the non-short-circuit &, and both are
                        // evaluated. The && then skips the fill read for pictures and text boxes.
                        // The fill type is compared as an integer enum value.
                        if (shape.Type != MsoShapeType.msoPicture & shape.Type != MsoShapeType.msoTextBox && (int)shape.Fill.Type == Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null)))
                        {
                            // There is no early return: the loop visits every shape, but result
                            // can only change from false to true.
                            result = true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
            return result;
        }

        /// <summary>
        /// True when the slide at the given position has any shape that is not a picture, which
        /// includes text boxes and placeholders. Errors propagate.
        /// </summary>
        public bool IsSlideShapeInserted(int slideNo)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)slideNo];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        if (shape.Type != MsoShapeType.msoPicture)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Scans every shape on every slide and returns true at the first shape with a text frame
        /// whose preset text effect lies from 30 through 49. Errors propagate.
        /// </summary>
        public bool InsertWordArt()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // HasTextFrame is checked before TextEffect is read, so shapes
                                // without a text frame are skipped instead of throwing.
                                if (shape.HasTextFrame != MsoTriState.msoFalse)
                                {
                                    int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                    // The bounds 29 and 50 are exclusive, so 30 through 49 match.
                                    // For example 30 counts and 50 does not.
                                    if (presetEffect > 29 & presetEffect < 50)
                                    {
                                        return true;
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Scans every shape in slide order and returns the TextEffect alignment, as an integer, of
        /// the first shape whose alignment is not centred. When every shape is centred, or there
        /// are none, it returns 2.
        /// </summary>
        public int ShapeTextAlignment()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // There is no type test: every shape's TextEffect is read, and a
                                // shape without one throws. That exception propagates to the
                                // caller.
                                if (shape.TextEffect.Alignment != MsoTextEffectAlignment.msoTextEffectAlignmentCentered)
                                {
                                    return (int)shape.TextEffect.Alignment;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                // Fallback returned when no shape broke the centred rule, including a presentation
                // without shapes.
                return 2;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Overload of IsImageInserted that scans all slides instead of one. It returns true at the
        /// first picture.
        /// </summary>
        public bool IsImageInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoPicture)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any picture in the presentation has an outline weight above zero. Errors
        /// propagate.
        /// </summary>
        public bool IsImageBorder()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && reads the outline weight only for pictures.
                                if (shape.Type == MsoShapeType.msoPicture && shape.Line.Weight > 0f)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape that is not a picture and either has no text or has text whose
        /// preset text effect lies outside 30 through 49. Group shapes are judged by their items,
        /// not as a whole.
        /// </summary>
        public bool IsShapeInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // A group is not counted itself: its items are tested one by one
                                // with the same rule as loose shapes.
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        // Picture items inside a group are skipped.
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            // An item without text counts at once. An item with
                                            // text counts only when its preset effect is outside
                                            // 30 to 49. So a group holding a picture and an empty
                                            // rectangle gives true, while a group holding a
                                            // picture and text with preset 35 gives nothing.
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                // The non-short-circuit | evaluates both bounds. 29
                                                // and 50 both count as outside the range.
                                                if (presetEffect < 30 | presetEffect > 49)
                                                    return true;
                                            }
                                            else
                                            {
                                                return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture)
                                {
                                    // The same text and preset rule applied to a shape that is not
                                    // grouped and not a picture.
                                    if (shape.TextFrame.HasText == MsoTriState.msoTrue)
                                    {
                                        int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                        if (presetEffect < 30 | presetEffect > 49)
                                            return true;
                                    }
                                    else
                                    {
                                        return true;
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError2)
            {
                ProjectData.SetProjectError(projectError2);
                throw;
            }
        }

        /// <summary>
        /// True when any group shape in the presentation holds more than one item. Errors
        /// propagate.
        /// </summary>
        public bool ShapeGroupCount()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && skips GroupItems for shapes that are not groups, which
                                // would otherwise throw.
                                if (shape.Type == MsoShapeType.msoGroup && shape.GroupItems.Count > 1)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError2)
            {
                ProjectData.SetProjectError(projectError2);
                throw;
            }
        }

        /// <summary>
        /// True at the first text box found on any slide, and false when the presentation has none.
        /// Errors propagate.
        /// </summary>
        public bool IsTextBoxInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoTextBox)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide's background fill type equals the given integer enum value. It stops
        /// at the first match, and errors propagate.
        /// </summary>
        public bool SlideBackground(int fillType)
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if ((int)slide.Background.Fill.Type == fillType)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Walks every shape and, for those in the 30–49 preset range, reads the font colour as RGB
        /// text. The first such colour is returned; when none is found, result is set to the text
        /// of false.
        /// </summary>
        public string WordArtColor()
        {
            // Declared outside the try so the no-match path can assign it before the final return.
            string result;
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // There is no type test: every shape's TextEffect is read, and a
                                // shape without one throws. That exception propagates.
                                int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                if (presetEffect > 29 & presetEffect < 50)
                                {
                                    // The Office RGB integer is turned into its decimal text, so
                                    // pure red comes back as "255".
                                    result = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(shape.TextFrame.TextRange.Font.Color.RGB);
                                    return result;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                // Conversions.ToString(false) produces "False", which callers see when no shape in
                // the range exists.
                result = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(false);
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
            return result;
        }

        /// <summary>
        /// Returns the colour name of the fill of the first shape found, scanning slides in order
        /// and skipping only slides without shapes. It returns an empty string when the
        /// presentation has no shapes at all.
        /// </summary>
        public string ShapeColor()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // FromArgb reads the Office value as 0xAARRGGBB, while Office puts
                                // red in the low byte. So Office pure red (255) becomes a colour
                                // with zero alpha and only blue set, whose Name is the hex text
                                // "ff". Callers that compare names must use this same conversion.
                                System.Drawing.Color color = System.Drawing.Color.FromArgb(shape.Fill.ForeColor.RGB);
                                // Returns inside the loop, so only the very first shape is ever
                                // examined.
                                return color.Name;
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return "";
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape in the presentation, pictures included, has its outline hidden.
        /// Errors propagate.
        /// </summary>
        public bool ShapeOutlineRemove()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Line.Visible == MsoTriState.msoFalse)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape, or item inside a group, that is not a picture, has a fill
        /// transparency other than zero, and either has no text or has text with a preset effect
        /// outside 30 through 49.
        /// </summary>
        public bool IsShapeTransparency()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            // An item with text must pass the preset-range test
                                            // before its transparency is read.
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                // The && short-circuits, so transparency is read
                                                // only when the preset lies outside 30 through 49.
                                                // An item at preset 40 is never checked for
                                                // transparency.
                                                if ((presetEffect < 30 | presetEffect > 49) && item.Fill.Transparency != 0f)
                                                    return true;
                                            }
                                            else if (item.Fill.Transparency != 0f)
                                            {
                                                return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture)
                                {
                                    // The same rule for a shape that is not grouped and not a
                                    // picture.
                                    if (shape.TextFrame.HasText == MsoTriState.msoTrue)
                                    {
                                        int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                        if ((presetEffect < 30 | presetEffect > 49) && shape.Fill.Transparency != 0f)
                                            return true;
                                    }
                                    else if (shape.Fill.Transparency != 0f)
                                    {
                                        return true;
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape, or group item, that is not a picture and has text whose preset
        /// text effect lies outside 30 through 49. Shapes without text never count here.
        /// </summary>
        public bool IsShapeText()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            // Only items that report text are examined. Empty
                                            // items are passed over, unlike in IsShapeInserted.
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                if (presetEffect < 30 | presetEffect > 49)
                                                    return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture && shape.TextFrame.HasText == MsoTriState.msoTrue)
                                {
                                    int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                    if (presetEffect < 30 | presetEffect > 49)
                                        return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-picture shape or group item whose text, with preset outside 30
        /// through 49, uses a font name other than fontName. The comparison is case-sensitive.
        /// </summary>
        public bool ShapeFontName(string fontName)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                // The range test is evaluated before the font name
                                                // is read, so text in the 30 through 49 range is
                                                // never compared.
                                                if ((presetEffect < 30 | presetEffect > 49) && Operators.CompareString(item.TextFrame.TextRange.Font.Name, fontName, false) != 0)
                                                    return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture && shape.TextFrame.HasText == MsoTriState.msoTrue)
                                {
                                    int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                    if ((presetEffect < 30 | presetEffect > 49) && Operators.CompareString(shape.TextFrame.TextRange.Font.Name, fontName, false) != 0)
                                        return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-picture shape or group item whose text, with preset outside 30
        /// through 49, has a font size different from fontSize.
        /// </summary>
        public bool ShapeFontSize(double fontSize)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                // The float size is widened to double and compared
                                                // exactly, so 18 equals 18.0 but 18.5 differs from
                                                // 18.
                                                if ((presetEffect < 30 | presetEffect > 49) && item.TextFrame.TextRange.Font.Size != fontSize)
                                                    return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture && shape.TextFrame.HasText == MsoTriState.msoTrue)
                                {
                                    int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                    if ((presetEffect < 30 | presetEffect > 49) && shape.TextFrame.TextRange.Font.Size != fontSize)
                                        return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-picture shape or group item whose text, with preset outside 30
        /// through 49, has an Office RGB colour other than textColor.
        /// </summary>
        public bool ShapeTextColor(int textColor)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoGroup)
                                {
                                    int itemCount = shape.GroupItems.Count;
                                    for (int itemIndex = 1; itemIndex <= itemCount; itemIndex = checked(itemIndex + 1))
                                    {
                                        if (shape.GroupItems[(object)itemIndex].Type != MsoShapeType.msoPicture)
                                        {
                                            Microsoft.Office.Interop.PowerPoint.Shape item = shape.GroupItems[(object)itemIndex];
                                            if (item.TextFrame.HasText == MsoTriState.msoTrue)
                                            {
                                                int presetEffect = (int)item.TextEffect.PresetTextEffect;
                                                // The RGB integer is compared directly, so callers
                                                // must pass the Office byte order, with red in the
                                                // low byte.
                                                if ((presetEffect < 30 | presetEffect > 49) && item.TextFrame.TextRange.Font.Color.RGB != textColor)
                                                    return true;
                                            }
                                        }
                                    }
                                }
                                else if (shape.Type != MsoShapeType.msoPicture && shape.TextFrame.HasText == MsoTriState.msoTrue)
                                {
                                    int presetEffect = (int)shape.TextEffect.PresetTextEffect;
                                    if ((presetEffect < 30 | presetEffect > 49) && shape.TextFrame.TextRange.Font.Color.RGB != textColor)
                                        return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any text box in the presentation contains at least one character. Errors
        /// propagate.
        /// </summary>
        public bool IsTextBoxText()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // Count<char>() walks the string through LINQ and gives the same
                                // outcome as checking Length.
                                if (shape.Type == MsoShapeType.msoTextBox && shape.TextFrame.TextRange.Text.Count<char>() > 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-empty text box whose font size differs from fontSize. Empty text
        /// boxes are ignored.
        /// </summary>
        public bool TextBoxTextFontSize(double fontSize)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && chain reads the size only for text boxes with text. The
                                // comparison is exact, as in ShapeFontSize.
                                if (shape.Type == MsoShapeType.msoTextBox && shape.TextFrame.TextRange.Text.Count<char>() > 0 && shape.TextFrame.TextRange.Font.Size != fontSize)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-empty text box whose font name differs from fontName, compared
        /// case-sensitively.
        /// </summary>
        public bool TextBoxTextFontName(string fontName)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoTextBox && shape.TextFrame.TextRange.Text.Count<char>() > 0 && Operators.CompareString(shape.TextFrame.TextRange.Font.Name, fontName, false) != 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide's transition EntryEffect is greater than zero as an integer. Zero
        /// and negative enum values do not count.
        /// </summary>
        public bool IsPageTransition()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if ((int)slide.SlideShowTransition.EntryEffect > 0)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide's transition lasts longer than zero seconds. Errors propagate.
        /// </summary>
        public bool IsTransitionDuration()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if (slide.SlideShowTransition.Duration > 0f)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide's transition advances on a mouse click. Only the exact msoTrue value
        /// counts.
        /// </summary>
        public bool IsOnMouseClickForTransition()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if (slide.SlideShowTransition.AdvanceOnClick == MsoTriState.msoTrue)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape in the presentation has a non-zero rotation, pictures included.
        /// </summary>
        public bool IsShapeRotation()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Rotation != 0f)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when some slide's layout, written as its enum member name, equals layout exactly.
        /// Callers must pass a PpSlideLayout member name, not the number text PageLayoutPPT
        /// returns.
        /// </summary>
        public bool SlideLayout(string layout)
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        // An enum's ToString gives the member name for a defined value and the
                        // number as text otherwise. The comparison is case-sensitive.
                        if (Operators.CompareString(slide.Layout.ToString(), layout, false) == 0)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first non-empty text box whose Office RGB text colour differs from
        /// fontColor, which is read as a number.
        /// </summary>
        public bool TextBoxTextColor(string fontColor)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // fontColor is converted to double on every comparison.
                                // Non-numeric text throws, and the exception propagates to the
                                // caller.
                                if (shape.Type == MsoShapeType.msoTextBox && shape.TextFrame.TextRange.Text.Count<char>() > 0 && shape.TextFrame.TextRange.Font.Color.RGB != Microsoft.VisualBasic.CompilerServices.Conversions.ToDouble(fontColor))
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes a comma-separated list of effect names and returns true when any shape on any
        /// slide carries any listed effect that is active. Errors propagate.
        /// </summary>
        public bool ShapeEffect(string list)
        {
            try
            {
                object effects = RuntimeHelpers.GetObjectValue(list.Split(new char[]
                {
                    ','
                }));
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The effect list is enumerated afresh for every shape.
                                IEnumerator effectEnumerator = ((IEnumerable)effects).GetEnumerator();
                                try
                                {
                                    while (effectEnumerator.MoveNext())
                                    {
                                        string item = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(effectEnumerator.Current);
                                        // String.Equals is ordinal and case-sensitive, so " Glow"
                                        // with a leading space or "glow" never matches. Names
                                        // other than the four tested are ignored.
                                        if (item.Equals("Reflection") && (int)shape.Reflection.Type != 0)
                                        {
                                            return true;
                                        }
                                        if (item.Equals("Glow") && shape.Glow.Radius != 0f)
                                        {
                                            return true;
                                        }
                                        // A soft edge counts when its type, taken as an integer,
                                        // is non-zero.
                                        if (item.Equals("Soft Edge") && (int)shape.SoftEdge.Type != 0)
                                        {
                                            return true;
                                        }
                                        // A shadow counts when its type is anything but the mixed
                                        // value. PictureEffect instead requires a non-zero type.
                                        if (item.Equals("Shadow") && shape.Shadow.Type != MsoShadowType.msoShadowMixed)
                                        {
                                            return true;
                                        }
                                    }
                                }
                                finally
                                {
                                    if (effectEnumerator is IDisposable)
                                    {
                                        (effectEnumerator as IDisposable).Dispose();
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError2)
            {
                ProjectData.SetProjectError(projectError2);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape in the presentation that contains SmartArt. Errors propagate.
        /// </summary>
        public bool IsSmartArtInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.HasSmartArt == MsoTriState.msoTrue)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Applies the same effect-name test as ShapeEffect, but only to picture shapes. It returns
        /// true at the first picture carrying any listed effect.
        /// </summary>
        public bool PictureEffect(string list)
        {
            try
            {
                object effects = RuntimeHelpers.GetObjectValue(list.Split(new char[]
                {
                    ','
                }));
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoPicture)
                                {
                                    // The list is enumerated only for pictures, so other shapes
                                    // cost no effect reads.
                                    IEnumerator effectEnumerator = ((IEnumerable)effects).GetEnumerator();
                                    try
                                    {
                                        while (effectEnumerator.MoveNext())
                                        {
                                            string item = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(effectEnumerator.Current);
                                            if (item.Equals("Reflection") && (int)shape.Reflection.Type != 0)
                                            {
                                                return true;
                                            }
                                            if (item.Equals("Glow") && shape.Glow.Radius != 0f)
                                            {
                                                return true;
                                            }
                                            if (item.Equals("Soft Edge") && (int)shape.SoftEdge.Type != 0)
                                            {
                                                return true;
                                            }
                                            // Here a shadow counts when its type, taken as an
                                            // integer, is non-zero, unlike ShapeEffect's not-mixed
                                            // test.
                                            if (item.Equals("Shadow") && (int)shape.Shadow.Type != 0)
                                            {
                                                return true;
                                            }
                                        }
                                    }
                                    finally
                                    {
                                        if (effectEnumerator is IDisposable)
                                        {
                                            (effectEnumerator as IDisposable).Dispose();
                                        }
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError2)
            {
                ProjectData.SetProjectError(projectError2);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape that has a text frame and a visible shadow. Errors propagate.
        /// </summary>
        public bool TextEffect()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && skips the shadow read for shapes without a text frame.
                                // Only the exact msoTrue value counts for both tests.
                                if (shape.HasTextFrame == MsoTriState.msoTrue && shape.Shadow.Visible == MsoTriState.msoTrue)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Walks the slides in order. A slide whose SlideNumber is 1 and which shows its number
        /// ends the scan with false. Otherwise the first slide showing its number gives true, and
        /// none gives false.
        /// </summary>
        public bool InsertFooter()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        // Trace: when only slide 1 shows its number the result is false. When
                        // slides 2 and 3 show theirs and slide 1 does not, the scan reaches slide
                        // 2 and returns true. Once slide 1 returns false, later slides are never
                        // looked at.
                        if (slide.SlideNumber == 1 && slide.HeadersFooters.SlideNumber.Visible == MsoTriState.msoTrue)
                        {
                            return false;
                        }
                        // Any slide past the first check that shows its slide number settles the
                        // result as true.
                        if (slide.HeadersFooters.SlideNumber.Visible == MsoTriState.msoTrue)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide shows its slide-number placeholder, with no special case for slide
        /// 1, unlike InsertFooter.
        /// </summary>
        public bool InsertFooterAllSlide()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if (slide.HeadersFooters.SlideNumber.Visible == MsoTriState.msoTrue)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Checks only the last slide and returns true when any of its shapes is animated. Errors
        /// propagate.
        /// </summary>
        public bool AnimationEffect()
        {
            try
            {
                // Using the count as the index selects the last slide. An empty presentation gives
                // Slides[0], which throws to the caller.
                int lastSlide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.Count;
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)lastSlide];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        if (shape.AnimationSettings.Animate == MsoTriState.msoTrue)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when the last slide's transition EntryEffect is non-zero as an integer. An empty
        /// presentation throws to the caller.
        /// </summary>
        public bool TransitionEffect()
        {
            bool result;
            try
            {
                result = false;
                int lastSlide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.Count;
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)lastSlide];
                if ((int)slide.SlideShowTransition.EntryEffect != 0)
                {
                    result = true;
                }
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
            return result;
        }

        /// <summary>
        /// True when any document window of the active presentation is in black-and-white view. The
        /// loop keeps going after a match, but the result cannot fall back to false.
        /// </summary>
        public bool GrayScaleView()
        {
            bool result = false;
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Windows.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.DocumentWindow documentWindow = (Microsoft.Office.Interop.PowerPoint.DocumentWindow)enumerator.Current;
                        if (documentWindow.BlackAndWhite == MsoTriState.msoTrue)
                        {
                            result = true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
            return result;
        }

        /// <summary>
        /// True when any slide holds an embedded OLE object whose ProgID is exactly
        /// "Excel.Sheet.12". Errors propagate.
        /// </summary>
        public bool IsExcelSheetImported()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && reads OLEFormat only for embedded OLE objects. Linked
                                // objects have another shape type and are never examined.
                                if (shape.Type == MsoShapeType.msoEmbeddedOLEObject && Operators.CompareString(shape.OLEFormat.ProgID, "Excel.Sheet.12", false) == 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError2)
            {
                ProjectData.SetProjectError(projectError2);
                throw;
            }
        }

        /// <summary>
        /// Looks for processes named POWERPNT and, for each one, asks a PowerPoint Application
        /// object created from a fixed class ID whether any slide-show window is open. It returns
        /// false when no such process exists.
        /// </summary>
        public bool ViewSlideShow()
        {
            bool result = false;
            try
            {
                // Every process on the machine is listed, and only those with the exact,
                // case-sensitive name POWERPNT trigger the check.
                Process[] processes = Process.GetProcesses();
                for (int i = 0; i < processes.Length; i++)
                {
                    Process process = processes[i];
                    if (Operators.CompareString(process.ProcessName, "POWERPNT", false) == 0)
                    {
                        try
                        {
                            // The application object is created here instead of using the shared
                            // reference. With several POWERPNT processes each pass overwrites
                            // result, so the last one decides.
                            Microsoft.Office.Interop.PowerPoint.Application application = (Microsoft.Office.Interop.PowerPoint.Application)Activator.CreateInstance(Marshal.GetTypeFromCLSID(new Guid("91493441-5A91-11CF-8700-00AA0060263B")));
                            if (application.SlideShowWindows.Count > 0)
                            {
                                result = true;
                            }
                            else
                            {
                                result = false;
                            }
                        }
                        catch (Exception ex)
                        {
                            // If creation or the window count fails, that pass yields false and
                            // the loop moves on to the next process.
                            ProjectData.SetProjectError(ex);
                            result = false;
                            ProjectData.ClearProjectError();
                        }
                    }
                }
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
            return result;
        }

        /// <summary>
        /// The first shape in slide order whose text is non-empty decides the result: false when
        /// its font is not bold, true otherwise. It returns false when no shape has text.
        /// </summary>
        public bool ShapeTextBoxBold()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // There is no HasTextFrame check, so a shape without a text frame,
                                // such as a picture, throws. The exception propagates.
                                if (shape.TextFrame.TextRange.Text.Length > 0)
                                {
                                    if (shape.TextFrame.TextRange.Font.Bold == MsoTriState.msoFalse)
                                    {
                                        return false;
                                    }
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,size" and returns true at the first shape on that slide, of any type, whose
        /// text-range font size differs from the given integer.
        /// </summary>
        public bool ShapeTextBoxFontSize(string slideNoFontSize)
        {
            try
            {
                object parts = RuntimeHelpers.GetObjectValue(slideNoFontSize.Split(new char[]
                {
                    ','
                }));
                Microsoft.Office.Interop.PowerPoint.Slide slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        // Size is fetched late-bound and compared as objects: a boxed float 18
                        // equals the integer 18, while 18.5 does not. A shape without a text frame
                        // throws before the comparison.
                        if (shape.TextFrame.TextRange.Count > 0 && Operators.ConditionalCompareObjectNotEqual(NewLateBinding.LateGet((object)shape.TextFrame.TextRange.Font, (Type)null, "Size", new object[0], (string[])null, (Type[])null, (bool[])null), (object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null)), false))
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// Takes "slide,colourName" and returns true at the first shape on that slide with text
        /// whose colour name differs from the given one.
        /// </summary>
        public bool ShapeTextBoxColor(string slideNoTextColor)
        {
            try
            {
                Microsoft.Office.Interop.PowerPoint.Slide slide;
                Microsoft.Office.Interop.PowerPoint.TextRange textRange;
                System.Drawing.Color color;
                object parts = RuntimeHelpers.GetObjectValue(slideNoTextColor.Split(new char[]
                {
                    ','
                }));
                slide = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides[(object)Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(NewLateBinding.LateIndexGet(parts, new object[1] { (object)0 }, (string[])null))];
                IEnumerator enumerator = slide.Shapes.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)enumerator.Current;
                        if (shape.TextFrame.TextRange.Count > 0)
                        {
                            textRange = shape.TextFrame.TextRange;
                            // The name is produced as in ShapeColor, so the expected piece must
                            // use the same form, for example "ff" for Office pure red.
                            color = System.Drawing.Color.FromArgb(textRange.Font.Color.RGB);
                            // The expected name is read again for every shape with text.
                            string name = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(NewLateBinding.LateIndexGet(parts, new object[1] { (object)1 }, (string[])null));
                            if (Operators.CompareString(color.Name, name, false) != 0)
                            {
                                return true;
                            }
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape's outline weight is not exactly 1 point, pictures and shapes without
        /// a visible outline included.
        /// </summary>
        public bool ShapeLineWeight()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Line.Weight != 1f)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape with a text frame whose bullet type is not zero and whose bullet
        /// font colour name differs from bulletCol.
        /// </summary>
        public bool BulletColor(string bulletCol)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.TextRange textRange;
                        Microsoft.Office.Interop.PowerPoint.BulletFormat bullet;
                        System.Drawing.Color color;
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && skips TextFrame for shapes without one. The bullet type
                                // is compared with zero as an integer.
                                if (shape.HasTextFrame == MsoTriState.msoTrue && (int)shape.TextFrame.TextRange.ParagraphFormat.Bullet.Type != 0)
                                {
                                    textRange = shape.TextFrame.TextRange;
                                    bullet = textRange.ParagraphFormat.Bullet;
                                    // The bullet's Office RGB value goes through the same FromArgb
                                    // naming as ShapeColor, so bulletCol must be in that form.
                                    color = System.Drawing.Color.FromArgb(bullet.Font.Color.RGB);
                                    if (Operators.CompareString(color.Name, bulletCol, false) != 0)
                                    {
                                        return true;
                                    }
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first SmartArt shape whose colour name differs from the value at index 1 of
        /// what DefaultColor returns.
        /// </summary>
        public bool SmartArtColor()
        {
            try
            {
                // DefaultColor is called once before the loops. Its result is indexed late-bound,
                // and a failing index throws and propagates.
                object defaultColors = RuntimeHelpers.GetObjectValue(this.DefaultColor());
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // SmartArt.Color is read only on shapes that have SmartArt.
                                if (shape.HasSmartArt == MsoTriState.msoTrue && Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(Operators.CompareObjectNotEqual((object)shape.SmartArt.Color.Name, NewLateBinding.LateIndexGet(defaultColors, new object[1] { (object)1 }, (string[])null), false)))
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// The result is true when a SmartArt shape's text is anything other than the exact word
        /// "Text". TextFrame is read only on SmartArt shapes.
        /// </summary>
        public bool IsSmartArtTextInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The comparison is case-sensitive, so SmartArt whose text reads
                                // "text" counts as inserted.
                                if (shape.HasSmartArt == MsoTriState.msoTrue && Operators.CompareString(shape.TextFrame.TextRange.Text, "Text", false) != 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape in the presentation has a fill type equal to the given integer enum
        /// value. Errors propagate.
        /// </summary>
        public bool IsShapeFillInserted(int fillType)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if ((int)shape.Fill.Type == fillType)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any slide's background fill is a gradient. Errors propagate.
        /// </summary>
        public bool IsGradientStyle()
        {
            try
            {
                IEnumerator enumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (enumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)enumerator.Current;
                        if (slide.Background.Fill.Type == MsoFillType.msoFillGradient)
                        {
                            return true;
                        }
                    }
                }
                finally
                {
                    if (enumerator is IDisposable)
                    {
                        (enumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first shape with non-empty text whose colour name differs from defaultColor.
        /// The name comes from the same FromArgb conversion as in ShapeColor.
        /// </summary>
        public bool TextBoxFontColor(string defaultColor)
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                // The && chain reads the colour only for shapes with a text frame
                                // that holds text. The name comparison is case-sensitive.
                                if (shape.HasTextFrame == MsoTriState.msoTrue && shape.TextFrame.TextRange.Text.Length > 0 && Operators.CompareString(System.Drawing.Color.FromArgb(shape.TextFrame.TextRange.Font.Color.RGB).Name, defaultColor, false) != 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True when any shape in the presentation is flipped vertically, pictures included, unlike
        /// IsShapeFlipVertical.
        /// </summary>
        public bool IsShapeFlip()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.VerticalFlip == MsoTriState.msoTrue)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first picture on any slide. It uses the same test as the parameterless
        /// IsImageInserted.
        /// </summary>
        public bool IsPictureInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoPicture)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }

        /// <summary>
        /// True at the first text box whose bullet type, as an integer, is not zero. Other shape
        /// types are not examined.
        /// </summary>
        public bool IsBulletInserted()
        {
            try
            {
                IEnumerator slideEnumerator = modDeclarations.interop_MSPowerPoint.ActivePresentation.Slides.GetEnumerator();
                try
                {
                    while (slideEnumerator.MoveNext())
                    {
                        Microsoft.Office.Interop.PowerPoint.Slide slide = (Microsoft.Office.Interop.PowerPoint.Slide)slideEnumerator.Current;
                        IEnumerator shapeEnumerator = slide.Shapes.GetEnumerator();
                        try
                        {
                            while (shapeEnumerator.MoveNext())
                            {
                                Microsoft.Office.Interop.PowerPoint.Shape shape = (Microsoft.Office.Interop.PowerPoint.Shape)shapeEnumerator.Current;
                                if (shape.Type == MsoShapeType.msoTextBox && (int)shape.TextFrame.TextRange.ParagraphFormat.Bullet.Type != 0)
                                {
                                    return true;
                                }
                            }
                        }
                        finally
                        {
                            if (shapeEnumerator is IDisposable)
                            {
                                (shapeEnumerator as IDisposable).Dispose();
                            }
                        }
                    }
                }
                finally
                {
                    if (slideEnumerator is IDisposable)
                    {
                        (slideEnumerator as IDisposable).Dispose();
                    }
                }
                return false;
            }
            catch (Exception projectError)
            {
                ProjectData.SetProjectError(projectError);
                throw;
            }
        }
    }
}
