/*
 * Adapts a capture-parameter proxy to the image-format capture parameter interface, translating
 * between the public ImageFormatType values and the proxy's ImageFormatTypeProxy values through
 * the ImageFormatAdapter.ImageFormatTypeMap table. Every query gets the image-format view of the
 * held proxy again through ICaptureParameterProxy.getCaptureParameterImageFormat. The current
 * format is cached after its first read: the getter fetches it lazily, falls back to a clone of
 * the default format, and writes the result back to the proxy. The setter replaces the cache and
 * pushes the new format's proxy object. Turning a proxy format into a wrapper object is
 * implemented for JPEG only.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace CameraFeatures
{
  internal class ImageFormatCaptureParameter : ICaptureParameterImageFormat, IProxyObjectHolder<ICaptureParameterProxy>
  {
    /// <summary>
    /// Null until the ImageFormat getter first runs or the setter assigns it. After that the getter
    /// returns it without asking the proxy again, and UpdateFromProxy does not clear it.
    /// </summary>
    private IImageFormat m_imageFormat = null; // cache ImageFormat
    private readonly ICaptureParameterProxy m_proxy;


    #region ICaptureParameter Members
    public CaptureParameterType Type
    {
      get { return CaptureParameterType.ImageFormat; }
    }
    #endregion


    public ImageFormatCaptureParameter(ICaptureParameterProxy proxy)
    {
      // Save reference to proxy
      m_proxy = proxy;
    }


    #region ICaptureParameterImageFormat Members

    public IEnumerable<ImageFormatType> ListSupportedImageFormatTypes()
    {
      // Because this is an iterator, the proxy is queried only when the caller starts enumerating,
      // not when the method is called.
      var imageFormatProxyTypeVector = ICaptureParameterProxy.getCaptureParameterImageFormat(ProxyObject).listSupportedImageFormatTypes();
      foreach (var imageFormatProxy in imageFormatProxyTypeVector)
      {
        // Each proxy type is translated back to the public enum with MapValueToKey, which is the
        // reverse of the MapKeyToValue direction used by IsSupported.
        yield return MappingTable<ImageFormatAdapter.ImageFormatTypeMap, ImageFormatType, ImageFormatTypeProxy>.Map.MapValueToKey(imageFormatProxy);
      }
    }


    /// <summary>
    /// Check if format is supported
    /// </summary>
    /// <param name="imageFormatType">type of image format</param>
    /// <returns>true if format is supported; otherwise, false</returns>
    public bool IsSupported(ImageFormatType imageFormatType)
    {
      // The public type is translated to its proxy value before the proxy answers, so the answer
      // depends on both the map and the device side.
      return CaptureParametersImageFormatProxy.isSupported(MappingTable<ImageFormatAdapter.ImageFormatTypeMap, ImageFormatType, ImageFormatTypeProxy>.Map.MapKeyToValue(imageFormatType));
    }


    private ICaptureParameterImageFormatProxy CaptureParametersImageFormatProxy
    {
      // Fetched on every access rather than stored, so each caller works with whatever view the
      // proxy returns at that moment.
      get { return ICaptureParameterProxy.getCaptureParameterImageFormat(ProxyObject); }
    }

    /// <summary>
    /// Create a copy from an existing image format.
    /// </summary>
    /// <param name="type">type of image format to create</param>
    /// <returns>new ImageFormat object</returns>
    /// <exception cref="System.ArgumentException">Unsupported Image format type.</exception>
    public IImageFormat CreateImageFormat(ImageFormatType type)
    {
      IImageFormat imageFormat = ConvertToImageFormat(CaptureParametersImageFormatProxy.createImageFormat(
        MappingTable<ImageFormatAdapter.ImageFormatTypeMap, ImageFormatType, ImageFormatTypeProxy>.Map.MapKeyToValue(type)));
      // ConvertToImageFormat returns null for any type it does not wrap, for example anything
      // other than JPEG, so that case surfaces here as an ArgumentException on "type".
      if(imageFormat == null){ throw new ArgumentException("Unsupported Image format type.", "type"); }
      return imageFormat;
    }

    // Convert to the corresponding image format object.
    private IImageFormat ConvertToImageFormat(IImageFormatProxy imageFormatProxy)
    {
      // JPEG is the only type recognised here. A new format type needs a branch here, otherwise
      // CreateImageFormat rejects it.
      if (imageFormatProxy.getFormatType() == ImageFormatTypeProxy.JPEG)
      {
        return new JpegImageFormat(imageFormatProxy);
      }
      return null;
    }

    /// <summary>
    /// Default image format configuration
    /// </summary>
    public IImageFormat ImageFormat
    {
      get
      {
        if (m_imageFormat == null)
        {
          var imageFormatProxy = CaptureParametersImageFormatProxy.getImageFormat();
          // When the proxy has no format set, a clone of its default format is used in its place.
          if (imageFormatProxy == null)
            imageFormatProxy = CaptureParametersImageFormatProxy.getDefaultImageFormat().clone();

          m_imageFormat = ConvertToImageFormat(imageFormatProxy);

          // Stores the same proxy object that was just wrapped, so the cached wrapper and the
          // proxy refer to one format object.
          CaptureParametersImageFormatProxy.setImageFormat(imageFormatProxy);
        }
        return m_imageFormat;
      }
      set
      {
        var imageFormat = value as JpegImageFormat;
        // Only JpegImageFormat exposes the ProxyObject needed below. A null value also fails the
        // cast and throws.
        if (imageFormat == null) { throw new ArgumentException("Unknown ImageFormat subclass"); }
        m_imageFormat = value;
        CaptureParametersImageFormatProxy.setImageFormat(imageFormat.ProxyObject);
      }
    }
    #endregion


    #region IProxyObjectHolder<CaptureParameterProxy> Members

    public ICaptureParameterProxy ProxyObject
    {
      get { return m_proxy; }
    }

    #endregion


    #region IProxyObject Members

    /// <summary>
    /// Nothing is refreshed here, including the cached m_imageFormat.
    /// </summary>
    public void UpdateFromProxy()
    {
      // nothing to do here 
    }

    #endregion
  }
}
