// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.XtraEditors and .Repository),
// written from the project's calls: the form, the button with an image list, and the editors that
// a BarEditItem shows.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>A form that shows the default skin from its Load on.</summary>
    public class XtraForm : Form
    {
        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            UserLookAndFeel.Paint(this);
        }
    }

    /// <summary>A Button showing image ImageIndex of ImageList (an ImageCollection or an ImageList).</summary>
    public class SimpleButton : Button
    {
        object imageList;
        int imageIndex = -1;

        public SimpleButton() { TextImageRelation = TextImageRelation.ImageBeforeText; }

        public new object ImageList { get { return imageList; } set { imageList = value; ShowImage(); } }
        public new int ImageIndex { get { return imageIndex; } set { imageIndex = value; ShowImage(); } }

        public HorzAlignment ImageAlignment
        {
            get { return TextImageRelation == TextImageRelation.TextBeforeImage ? HorzAlignment.Far : HorzAlignment.Near; }
            set { TextImageRelation = value == HorzAlignment.Far ? TextImageRelation.TextBeforeImage : TextImageRelation.ImageBeforeText; }
        }

        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; } = new AppearanceObject(null);

        // The designer may fill the image collection after it sets the button.
        protected override void OnCreateControl()
        {
            ShowImage();
            if (Appearance.TextOptions.HAlignment != HorzAlignment.Default)
                TextAlign = Appearance.TextOptions.HAlignment == HorzAlignment.Near ? ContentAlignment.MiddleLeft : ContentAlignment.MiddleRight;
            base.OnCreateControl();
        }

        void ShowImage() { Image = ImageCollection.GetImage(imageList, imageIndex); }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem { }

    /// <summary>Shown as a progress bar from 0 to 100.</summary>
    public class RepositoryItemProgressBar : RepositoryItem { }
}
