/*
 * Plays generated silent WAV and MP3 files through the AxABAX control, which sits hidden on a
 * shown form. The constructor logs each PlayTimeRemaining and PlayDone event as a string in
 * raised, and it requires SoundInit to succeed before any test runs. Tests start sounds and call
 * PumpUntil, which pumps window messages until the expected PlayDone entry appears or time runs
 * out. They then check the order and content of the log. Dispose closes the form and deletes the
 * per-instance temporary folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using NAudio.Wave;
using Xunit;

namespace AxABAXLib.Tests
{
	/// <summary>The audio control on a shown form, hidden and started as the programs do.</summary>
	public class AxABAXTests : IDisposable
	{
		private readonly Form host = new Form();
		private readonly AxABAX abax = new AxABAX { Visible = false };
		/// <summary>
		/// A new GUID for each instance gives every test its own folder, since xUnit builds a new
		/// instance for each test.
		/// </summary>
		private readonly string folder = Path.Combine(Path.GetTempPath(), "AxABAXTests-" + Guid.NewGuid().ToString("N"));
		private readonly List<string> raised = new List<string>();

		public AxABAXTests()
		{
			Directory.CreateDirectory(folder);
			host.Controls.Add(abax);
			host.Show();
			// The prefix is empty only when the sender is the control itself, so an entry from any
			// other sender fails the exact-string assertions below.
			abax.PlayTimeRemaining += (sender, e) => raised.Add((sender == abax ? "" : "?") + "left " + e.wParam + " " + e.lParam);
			abax.PlayDone += (sender, e) => raised.Add((sender == abax ? "" : "?") + "done " + e.wParam);
			// Runs after the handlers are attached and the form is shown; a false return fails the
			// test during construction.
			Assert.True(abax.SoundInit(0, 1024, 12));
		}

		public void Dispose()
		{
			host.Dispose();
			Directory.Delete(folder, true);
		}

		/// <summary>Writes a silent 8 kHz mono WAV of the given length.</summary>
		private string Wav(string name, double seconds)
		{
			string path = Path.Combine(folder, name);
			using (WaveFileWriter writer = new WaveFileWriter(path, new WaveFormat(8000, 8, 1)))
			{
				// At 8000 one-byte samples per second, 1.2 s gives 9600 bytes and 2.5 s gives
				// 20000; the cast drops any fraction.
				byte[] samples = new byte[(int)(8000 * seconds)];
				writer.Write(samples, 0, samples.Length);
			}
			return path;
		}

		/// <summary>
		/// Writes a silent MP3: MPEG-1 layer III frames of 1152 samples at 32 kHz, 32 kbit/s mono,
		/// each a 4-byte header and 140 zero bytes (empty side information and no main data).
		/// </summary>
		private string Mp3(string name, int frames)
		{
			string path = Path.Combine(folder, name);
			byte[] frame = new byte[144];
			frame[0] = 0xFF; frame[1] = 0xFB; frame[2] = 0x18; frame[3] = 0xC0;
			using (FileStream file = File.Create(path))
				for (int i = 0; i < frames; i++)
					file.Write(frame, 0, frame.Length);
			return path;
		}

		/// <summary>
		/// Pumps messages with Application.DoEvents so the control's events reach the handlers on
		/// this thread. It returns on success or at the deadline without failing, leaving a timeout
		/// for the assertions that follow to report.
		/// </summary>
		private void PumpUntil(Func<bool> done, double seconds)
		{
			DateTime deadline = DateTime.Now.AddSeconds(seconds);
			while (!done() && DateTime.Now < deadline)
			{
				Application.DoEvents();
				System.Threading.Thread.Sleep(10);
			}
		}

		[Fact]
		public void APlayedWavReportsItsTimeLeftThenPlayDoneWithItsNumber()
		{
			int sound = abax.Play(Wav("cue.wav", 1.2), 100, 100, 1000, 100, "");

			PumpUntil(() => raised.Contains("done " + sound), 5);

			Assert.True(sound >= 10, "sound number " + sound);
			// The first report carries lParam 1. Every entry after it must be a report for this
			// sound with lParam 0 or 1, or its PlayDone, which must come last.
			Assert.Equal("left " + sound + " 1", raised[0]);
			Assert.Equal("done " + sound, raised[raised.Count - 1]);
			Assert.All(raised, item => Assert.Matches("^(left " + sound + " [01]|done " + sound + ")$", item));
		}

		[Fact]
		public void ADiscardedSoundRaisesNoPlayDone()
		{
			int discarded = abax.Play(Wav("first.wav", 1), 100, 100, 1000, 100, "");
			int kept = abax.Play(Wav("second.wav", 1), 100, 100, 1000, 100, "");
			// Discard takes a short, so the number that Play returned is narrowed.
			abax.Discard((short)discarded);

			PumpUntil(() => raised.Contains("done " + kept), 5);

			Assert.NotEqual(discarded, kept);
			Assert.Contains("done " + kept, raised);
			Assert.DoesNotContain(raised, item => item.StartsWith("left " + discarded + " ") || item == "done " + discarded);
		}

		[Fact]
		public void GetFileLengthGivesWholeSecondsOfAWavAndAnMp3()
		{
			// Lengths are whole seconds with the fraction dropped: 2.5 s gives 2, and 70 MP3
			// frames of 1152 samples at 32 kHz last 2.52 s, which also gives 2.
			Assert.Equal(2, abax.GetFileLength(Wav("long.wav", 2.5)));
			Assert.Equal(2, abax.GetFileLength(Mp3("long.mp3", 70)));
		}

		[Fact]
		public void AFileThatCannotPlayGivesNoLengthAndNoSound()
		{
			string text = Path.Combine(folder, "notes.txt");
			File.WriteAllText(text, "not a sound");

			// Tries an empty path, a file that does not exist and a text file; any result of zero
			// or below counts as a refusal.
			foreach (string path in new[] { "", Path.Combine(folder, "missing.wav"), text })
			{
				Assert.True(abax.GetFileLength(path) <= 0, "length of '" + path + "'");
				Assert.True(abax.Play(path, 100, 100, 1000, 100, "") <= 0, "play of '" + path + "'");
			}
		}
	}
}
