// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.Utils), written from the
// project's calls: image collections and the appearance that buttons and grid cells use.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum HorzAlignment { Default, Near, Far }

    /// <summary>The images of an ImageCollection as a designer's resources hold them.</summary>
    public class ImageCollectionStreamer
    {
        public List<Image> Images = new List<Image>();
    }

    public class ImageCollection : Component, ISupportInitialize
    {
        public List<Image> Images = new List<Image>();

        public ImageCollection(IContainer container) { container.Add(this); }

        /// <summary>Nothing (an empty resource) leaves the collection empty.</summary>
        public ImageCollectionStreamer ImageStream
        {
            get { var s = new ImageCollectionStreamer(); s.Images.AddRange(Images); return s; }
            set { Images.Clear(); if (value != null) Images.AddRange(value.Images); }
        }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The image at index of an ImageCollection or a WinForms ImageList; null when there is none.</summary>
        internal static Image GetImage(object images, int index)
        {
            if (index < 0) return null;
            var collection = images as ImageCollection;
            if (collection != null) return index < collection.Images.Count ? collection.Images[index] : null;
            var list = images as ImageList;
            if (list != null) return index < list.Images.Count ? list.Images[index] : null;
            return null;
        }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
    }

    public class AppearanceObject
    {
        public Font Font { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();

        public AppearanceObject(Font font) { Font = font; }

        /// <summary>One line, centred vertically, placed as HAlignment says, cut with an ellipsis.</summary>
        public StringFormat GetStringFormat()
        {
            var format = new StringFormat(StringFormatFlags.NoWrap);
            format.LineAlignment = StringAlignment.Center;
            format.Alignment = TextOptions.HAlignment == HorzAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
            format.Trimming = StringTrimming.EllipsisCharacter;
            return format;
        }
    }
}
