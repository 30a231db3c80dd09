/*
 * Holds one process-wide file-operation callback, plus the delegate and before/after phase types
 * it uses.
 */
using System;
using System.Drawing;

namespace Selleno.DraveLio.Common.Interface.Addin
{
	public class FileEvent
	{
		/// <summary>
		/// Static and null until something is assigned.
		/// </summary>
		public static FileOperHandler fileOperEvent;

		public FileEvent()
		{
		}
	}

	public delegate void CaptureHandler(Image img, byte[] temp, Exception ex);

	public delegate void FileOperHandler(OperEventType OperType, string BOOperation, Guid fileId);

	public enum OperEventType
	{
		Before = 1,
		After = 2,
	}
}
