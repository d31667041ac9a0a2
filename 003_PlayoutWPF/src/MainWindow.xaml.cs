/*
 * Defines two plain data holders. MediaFile keeps one media entry as string fields for file,
 * state, in and out points, start, duration, path and media properties, plus an integer tag.
 * CResInfo describes an output video format: size, aspect ratio, interlace mode, frame rate and a
 * display name. Apart from CResInfo returning its name from ToString, both classes only store
 * values.
 */
using System.Windows;
using System.Runtime.InteropServices;
using System.Windows.Controls;
using System.Windows.Interop;
using System.Windows.Media.Animation;
using MGDECKLINKLib;
using MGPLAYOUTLib;
using MLCHARGENLib;
using System.IO;
using Microsoft.Win32;

namespace Playout_WPF
{
	/// <summary>
	/// In, Out, Start and Duration are held as strings, so nothing here parses or checks time
	/// values.
	/// </summary>
	class MediaFile
	{
		private string _file;
		private string _state;
		private string _in;
		private string _out;
		private string _start;
		private string _duration;
		private string _path;
		private string _mediaProps;
		private int _tag;

		public string File
		{
			get
			{
				return _file;
			}
			set
			{
				_file = value;
			}
		}
		public string State
		{
			get
			{
				return _state;
			}
			set
			{
				_state = value;
			}
		}
		public string In
		{
			get
			{
				return _in;
			}
			set
			{
				_in = value;
			}
		}
		public string Out
		{
			get
			{
				return _out;
			}
			set
			{
				_out = value;
			}
		}
		public string Start
		{
			get
			{
				return _start;
			}
			set
			{
				_start = value;
			}
		}
		public string Duration
		{
			get
			{
				return _duration;
			}
			set
			{
				_duration = value;
			}
		}
		public string Path
		{
			get
			{
				return _path;
			}
			set
			{
				_path = value;
			}
		}
		public string MediaProps
		{
			get
			{
				return _mediaProps;
			}
			set
			{
				_mediaProps = value;
			}
		}
		public int Tag
		{
			get
			{
				return _tag;
			}
			set
			{
				_tag = value;
			}
		}

		public MediaFile(string file, string state, string inTime, string outTime, string start, string duration, string path, string mediaProps, int tag)
		{
			_file = file;
			_state = state;
			_in = inTime;
			_out = outTime;
			_start = start;
			_duration = duration;
			_path = path;
			_mediaProps = mediaProps;
			_tag = tag;
		}
		/// <summary>
		/// Sets just the file name; every other string field stays null and Tag stays 0 until set
		/// through the properties.
		/// </summary>
		public MediaFile(string file)
		{
			_file = file;
		}
	}
	
	/// <summary>
	/// The trailing field comments give one sample set of values: a 720x576, 4:3, 25
	/// frame-per-second, lower-field-first format.
	/// </summary>
	class CResInfo 
	{
		public int m_nWidth;				// 720
		public int m_nHeight;				// 576
		public short m_nAspectX;			// 4
		public short m_nAspectY;			// 3
		public eMGInterlace m_eInterlace;	// eMGInterlaceLowerFieldFirst
		public double m_dblFrameRate;		// 25
		public string m_strName;			// Human-readable name
	
		/// <summary>
		/// Frame rate comes before interlace here, the reverse of the field order above, so callers
		/// must follow this parameter list.
		/// </summary>
		public CResInfo(int _nWidth, int _nHeight, short _nAspectX, short _nAspectY, double _dblFrameRate, eMGInterlace _eInterlace, string _strName)
		{
			m_nWidth = _nWidth;
			m_nHeight = _nHeight;
			m_nAspectX = _nAspectX;
			m_nAspectY = _nAspectY;
			m_dblFrameRate = _dblFrameRate;
			m_eInterlace = _eInterlace;
			m_strName = _strName;
		}

		public override string ToString()
		{
			return m_strName;
		}
	}
}
