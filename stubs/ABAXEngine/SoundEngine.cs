// Stand-in for the native ABAX audio ActiveX control and its sound library (001_part is the
// decompiled managed side of that control), which need Windows and an audio device. It plays no
// sound: it reads each file's length (NAudio.Core for WAV, NLayer for MP3), runs the sound's time
// at its speed on a Windows Forms timer and raises the control's events on the UI thread, keeping
// the control's rules for speed, fades and sound numbers. Its licence check can't verify the signed
// registration file, so it always refuses.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using NAudio.Wave;
using NLayer;

namespace ABAXEngine
{
	public class SoundEngine : IDisposable
	{
		private const string DeviceName = "Silent output (stand-in, no sound)";

		private readonly List<Sound> sounds = new List<Sound>();
		private readonly Timer timer = new Timer { Interval = 100 };
		private readonly Stopwatch clock = Stopwatch.StartNew();
		private bool initialised;
		private short lastNumber = 9;

		/// <summary>The control's events: (message, sound number, seconds left).</summary>
		public event Action<int, short, int> PlayDone, PlayFadeCompleted, PlayTimeRemaining;

		public SoundEngine()
		{
			timer.Tick += OnTick;
		}

		private class Sound
		{
			public short Number;
			public double Length, Position, LastTick, SinceReport;
			public short Speed, LeftVolume, RightVolume, Pitch;
			public bool Paused, Gone;
			// PlayFadeOut: time taken so far and the whole time; SetFadeOut: end fade and level.
			public double FadeElapsed, FadeTime = -1, EndFadeTime;
			public int EndLevel = 100, Level = 100;
		}

		/// <summary>Always False: the signed registration file can't be verified here.</summary>
		public bool CheckSecurity()
		{
			return false;
		}

		/// <summary>Empty: nothing was verified, so no registration properties are handed out.</summary>
		public string RegProperties()
		{
			return "";
		}

		public string GetDeviceDescription(int index)
		{
			return index == 0 ? DeviceName : "";
		}

		public bool SoundInit(int device, int outrate, int flags)
		{
			initialised = GetDeviceDescription(device) != "";
			return initialised;
		}

		/// <summary>Clears every sound and shuts the output down; a second call also succeeds.</summary>
		public int SoundKill()
		{
			foreach (Sound sound in sounds)
				sound.Gone = true;
			sounds.Clear();
			timer.Stop();
			initialised = false;
			return 1;
		}

		/// <summary>Starts a sound and returns its number (10 or more), or 0 when it can't play.</summary>
		public int Play(string path, short lvol, short rvol, short pitch, short speed, string x)
		{
			double length = FileLength(path);
			if (!initialised || length < 0)
				return 0;
			do
				lastNumber = lastNumber == short.MaxValue ? (short)10 : (short)(lastNumber + 1);
			while (Find(lastNumber) != null);
			Sound sound = new Sound { Number = lastNumber, Length = length, LastTick = clock.Elapsed.TotalMilliseconds, SinceReport = 1000 };
			sounds.Add(sound);
			SetVolume(sound.Number, lvol, rvol);
			SetSpeed(sound.Number, speed);
			SetPitch(sound.Number, pitch);
			timer.Start();
			return sound.Number;
		}

		/// <summary>Drops a sound: it raises no event after this.</summary>
		public int Discard(short soundNum)
		{
			Sound sound = Find(soundNum);
			if (sound == null)
				return 0;
			sound.Gone = true;
			sounds.Remove(sound);
			return 1;
		}

		public int PauseSound(short soundNum)
		{
			return Change(soundNum, sound => sound.Paused = true);
		}

		public int ResumeSound(short soundNum)
		{
			return Change(soundNum, sound => sound.Paused = false);
		}

		/// <summary>Moves a sound to a position in milliseconds.</summary>
		public int SetPlayPosition(short soundNum, int position, int mode)
		{
			return Change(soundNum, sound => sound.Position = Math.Max(0, Math.Min(position, sound.Length)));
		}

		/// <summary>Fades a sound to silence over time milliseconds, then raises PlayFadeCompleted.</summary>
		public int PlayFadeOut(short soundNum, int time, int grain)
		{
			return Change(soundNum, sound => { sound.FadeElapsed = 0; sound.FadeTime = time; });
		}

		/// <summary>
		/// Sets the fade over a sound's last seconds. Only end levels of exactly 0 or 100 on both
		/// channels are taken; any other returns 0 and changes nothing.
		/// </summary>
		public int SetFadeOut(short soundNum, short delayOutLeft, short delayOutRight, short endLVolFrac, short endRVolFrac)
		{
			if ((endLVolFrac != 0 && endLVolFrac != 100) || (endRVolFrac != 0 && endRVolFrac != 100))
				return 0;
			return Change(soundNum, sound =>
			{
				sound.EndFadeTime = Math.Max(delayOutLeft, delayOutRight) * 1000;
				sound.EndLevel = Math.Min(endLVolFrac, endRVolFrac);
			});
		}

		/// <summary>Levels 0..200 per channel; -1 counts as 0.</summary>
		public int SetVolume(short soundNum, short lvol, short rvol)
		{
			return Change(soundNum, sound =>
			{
				sound.LeftVolume = Math.Max((short)0, lvol);
				sound.RightVolume = Math.Max((short)0, rvol);
			});
		}

		/// <summary>Speed in percent; outside 75..125 it counts as 100.</summary>
		public int SetSpeed(short soundNum, short speed)
		{
			return Change(soundNum, sound => sound.Speed = speed < 75 || speed > 125 ? (short)100 : speed);
		}

		/// <summary>Pitch 500..1500 around 1000; outside that range it counts as 1000.</summary>
		public int SetPitch(short soundNum, short pitch)
		{
			return Change(soundNum, sound => sound.Pitch = pitch < 500 || pitch > 1500 ? (short)1000 : pitch);
		}

		/// <summary>The file's length in whole seconds, or -1 when it is not a playable WAV or MP3.</summary>
		public int GetFileLength(string path)
		{
			double length = FileLength(path);
			return length < 0 ? -1 : (int)(length / 1000);
		}

		/// <summary>Seconds as "m:ss".</summary>
		public string VisualTime(int seconds)
		{
			return seconds / 60 + ":" + (seconds % 60).ToString("00");
		}

		public void Dispose()
		{
			SoundKill();
			timer.Dispose();
		}

		private Sound Find(short soundNum)
		{
			return sounds.Find(sound => sound.Number == soundNum);
		}

		private int Change(short soundNum, Action<Sound> change)
		{
			Sound sound = Find(soundNum);
			if (sound == null)
				return 0;
			change(sound);
			return 1;
		}

		/// <summary>Length in milliseconds of a WAV or MP3 file, -1 when it is neither.</summary>
		private static double FileLength(string path)
		{
			if (!File.Exists(path))
				return -1;
			try
			{
				using (WaveFileReader wav = new WaveFileReader(path))
					return wav.TotalTime.TotalMilliseconds;
			}
			catch (Exception)
			{
			}
			try
			{
				using (MpegFile mp3 = new MpegFile(path))
					return mp3.Duration > TimeSpan.Zero ? mp3.Duration.TotalMilliseconds : -1;
			}
			catch (Exception)
			{
				return -1;
			}
		}

		/// <summary>
		/// Advances every running sound by the time gone at its speed, then raises its events; a
		/// handler may discard, start or kill sounds, and a sound gone raises nothing more.
		/// </summary>
		private void OnTick(object sender, EventArgs e)
		{
			double now = clock.Elapsed.TotalMilliseconds;
			foreach (Sound sound in sounds.ToArray())
			{
				double gone = now - sound.LastTick;
				sound.LastTick = now;
				if (sound.Gone || sound.Paused)
					continue;
				sound.Position += gone * sound.Speed / 100;
				sound.SinceReport += gone;
				double left = Math.Max(0, sound.Length - sound.Position);
				if (sound.EndFadeTime > 0 && left < sound.EndFadeTime)
					sound.Level = (int)(sound.EndLevel + (100 - sound.EndLevel) * left / sound.EndFadeTime);
				if (sound.FadeTime >= 0)
				{
					sound.FadeElapsed += gone;
					sound.Level = sound.FadeElapsed >= sound.FadeTime ? 0 : (int)(100 * (1 - sound.FadeElapsed / sound.FadeTime));
					if (sound.Level == 0)
					{
						sound.FadeTime = -1;
						PlayFadeCompleted?.Invoke(0, sound.Number, (int)(left / 1000));
					}
				}
				if (sound.Gone)
					continue;
				if (left <= 0)
				{
					Discard(sound.Number);
					PlayDone?.Invoke(0, sound.Number, 0);
				}
				else if (sound.SinceReport >= 1000)
				{
					sound.SinceReport = 0;
					PlayTimeRemaining?.Invoke(0, sound.Number, (int)(left / 1000));
				}
			}
			if (sounds.Count == 0)
				timer.Stop();
		}
	}
}
