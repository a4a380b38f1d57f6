/*
 * Tests OperatingSystemChecker's task codes inside a throwaway home folder under the temp
 * directory. The constructor moves the desktop and application-data folders there through XDG
 * variables and stops if the desktop did not move. Dispose deletes the whole folder. Each test
 * drives a code through Invoke, GetResult and ResetToDefault and checks the files and folders left
 * behind. The tests cover eight file and folder tasks graded before and after the candidate's
 * work, the project-files layout, the input-language codes, and codes that have no task.
 */
using System;
using System.IO;
using INSPIREPQ.OperatingSystem;
using Xunit;

namespace Libraries.Tests
{
    // Mono reads HOME once when it starts, so setting it here would not move the folders; it reads
    // XDG_DESKTOP_DIR and XDG_CONFIG_HOME (Desktop and ApplicationData) on every GetFolderPath call.
    public class OperatingSystemCheckerTests : IDisposable
    {
        /// <summary>
        /// A fresh GUID-named folder for each test instance; xUnit makes a new instance for every
        /// test case, so cases never share files.
        /// </summary>
        private readonly string home = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
        private readonly OperatingSystemChecker checker = new OperatingSystemChecker();

        public OperatingSystemCheckerTests()
        {
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Path.Combine(home, "Desktop"));
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(home, ".config"));
            // Without this guard, a runtime that ignored XDG_DESKTOP_DIR would let the tests
            // create and reset files on the real desktop.
            if (!Environment.GetFolderPath(Environment.SpecialFolder.Desktop).StartsWith(home))
            {
                throw new InvalidOperationException("The desktop folder could not be moved to " + home);
            }
            // The variable only names the desktop folder, so the folder is made here.
            Directory.CreateDirectory(Path.Combine(home, "Desktop"));
        }

        public void Dispose()
        {
            Directory.Delete(home, true);
        }

        // The target is what the candidate makes; a name ending in "/" is a folder.
        [Theory]
        [InlineData("IS117", "Desktop/Project_Files/")]
        [InlineData("IS118", "Desktop/Miscellaneous/")]
        [InlineData("IS119", "Desktop/Project_Files/Important_Documents/")]
        [InlineData("IS120", "Desktop/Address.txt")]
        [InlineData("IS121", "Desktop/Project_Presentation.pptx")]
        [InlineData("IS122", "Desktop/Project_Files/Project_Design.pub")]
        [InlineData("IS125", ".config/Microsoft/Windows/Libraries/Project_Work.library-ms")]
        [InlineData("IS126", ".config/Microsoft/Windows/Libraries/FYC_KSU.library-ms")]
        public void TaskIsGradedByWhatTheCandidateMadeAndReset(string code, string target)
        {
            string path = Path.Combine(home, target);
            checker.Invoke(code);
            // TrimEnd matters for folder targets: for "Desktop/Project_Files/Important_Documents/"
            // it makes GetDirectoryName give ".../Project_Files" rather than the target itself, so
            // only the parent is created.
            Directory.CreateDirectory(Path.GetDirectoryName(path.TrimEnd('/')));
            // With the parent present but not the target, the task must still grade as not done.
            Assert.False(checker.GetResult(code));
            if (target.EndsWith("/"))
                Directory.CreateDirectory(path);
            else
                File.WriteAllText(path, "");
            Assert.True(checker.GetResult(code));
            Assert.True(checker.ResetToDefault(code));
            // Reset must remove the target whether it is a folder or a file.
            Assert.False(Directory.Exists(path) || File.Exists(path));
            // A desktop file of the candidate's own whose name holds the task's words stays.
            string own = Path.Combine(home, "Desktop", "Address list of Project_Presentation.docx");
            File.WriteAllText(own, "");
            // A second reset, its result unused; it must leave the candidate's own file even
            // though the name contains "Address" and "Project_Presentation".
            checker.ResetToDefault(code);
            Assert.True(File.Exists(own));
        }

        [Theory, InlineData("IS119"), InlineData("IS122")]
        public void InvokeLaysOutProjectFiles(string code)
        {
            checker.Invoke(code);
            Assert.True(Directory.Exists(Path.Combine(home, "Desktop", "Project_Files")));
        }

        [Fact]
        public void InputLanguageCodesAgree()
        {
            // The test expects IS132 to grade and invoke alike, IS136 to grade as its opposite,
            // IS134 and IS135 never both true, and no action on those two to succeed.
            Assert.Equal(checker.GetResult("IS132"), checker.Invoke("IS132"));
            Assert.Equal(!checker.GetResult("IS132"), checker.GetResult("IS136"));
            Assert.False(checker.GetResult("IS134") && checker.GetResult("IS135"));
            Assert.False(checker.Invoke("IS134") || checker.Invoke("IS135") || checker.ResetToDefault("IS134") || checker.ResetToDefault("IS135"));
        }

        [Theory, InlineData("IS128"), InlineData("IS999")]
        public void CodeWithoutATaskIsFalse(string code)
        {
            // IS128 and IS999 have no task, so every one of the three calls must return false.
            Assert.False(checker.Invoke(code) || checker.GetResult(code) || checker.ResetToDefault(code));
        }
    }
}
