using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Renvaren.Drawing
{
	/// <summary>
	/// An off-screen bitmap that controls draw into before they copy it to the screen. One buffer
	/// is shared by all controls: it grows to the largest control that used it and remembers the
	/// control that drew into it last.
	/// </summary>
	public class BackBuffer : IDisposable
	{
		private Bitmap m_image;
		private Graphics m_graphics;
		private WeakReference m_owner;

		/// <summary>
		/// Makes the bitmap at least as large as the control's client area. A bitmap that grows
		/// loses its contents and its owner.
		/// </summary>
		private void EnsureSize(Control control)
		{
			Size size = control.ClientSize;
			int width = Math.Max(size.Width, 1);
			int height = Math.Max(size.Height, 1);
			if (m_image != null && m_image.Width >= width && m_image.Height >= height)
				return;
			if (m_image != null)
			{
				width = Math.Max(width, m_image.Width);
				height = Math.Max(height, m_image.Height);
			}
			Dispose();
			m_image = new Bitmap(width, height);
			m_graphics = Graphics.FromImage(m_image);
		}

		/// <summary>
		/// Returns the buffer's Graphics for the control to draw on; the control becomes the
		/// buffer's owner.
		/// </summary>
		public Graphics GetGraphics(Control control)
		{
			EnsureSize(control);
			m_graphics.ResetClip();
			m_graphics.ResetTransform();
			m_owner = new WeakReference(control);
			return m_graphics;
		}

		/// <summary>
		/// Returns the buffer's bitmap, at least as large as the control's client area.
		/// </summary>
		public Bitmap GetImage(Control control)
		{
			EnsureSize(control);
			return m_image;
		}

		/// <summary>
		/// True when the buffer still holds what the control drew last: no other control has
		/// drawn into it since and it has not been resized.
		/// </summary>
		public bool IsValid(Control control)
		{
			if (m_image == null || m_owner == null || !object.ReferenceEquals(m_owner.Target, control))
				return false;
			Size size = control.ClientSize;
			return m_image.Width >= size.Width && m_image.Height >= size.Height;
		}

		public void Dispose()
		{
			if (m_graphics != null)
			{
				m_graphics.Dispose();
				m_graphics = null;
			}
			if (m_image != null)
			{
				m_image.Dispose();
				m_image = null;
			}
			m_owner = null;
		}
	}

	/// <summary>
	/// Keeps the named back buffers that the controls share. Each control takes a reference
	/// while it lives (AddRef) and gives it back when it is disposed (Release); the buffers
	/// exist while any reference is held and are freed with the last one.
	/// </summary>
	public static class BackBufferManager
	{
		private static int s_refCount;
		private static readonly Dictionary<string, BackBuffer> s_buffers = new Dictionary<string, BackBuffer>();

		public static void AddRef()
		{
			s_refCount++;
		}

		public static void Release()
		{
			if (s_refCount > 0)
				s_refCount--;
			if (s_refCount == 0)
			{
				foreach (BackBuffer buffer in s_buffers.Values)
					buffer.Dispose();
				s_buffers.Clear();
			}
		}

		/// <summary>
		/// Returns the buffer of that name, made on first use; null when no control holds a
		/// reference.
		/// </summary>
		public static BackBuffer GetBackBuffer(string name)
		{
			if (s_refCount <= 0)
				return null;
			BackBuffer buffer;
			if (!s_buffers.TryGetValue(name, out buffer))
			{
				buffer = new BackBuffer();
				s_buffers.Add(name, buffer);
			}
			return buffer;
		}
	}
}
