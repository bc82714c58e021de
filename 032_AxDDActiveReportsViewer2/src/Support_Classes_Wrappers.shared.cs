/*
 * Defines the argument objects passed to viewer event handlers, one class per event that carries
 * data. Each is a plain class with public, writable fields set directly from its constructor
 * arguments, with no checks and no base class. The fields are mutable because the multicaster
 * reads keyCode, keyAscii, link and cancelDisplay back after raising, so that handler edits reach
 * the viewer.
 */
namespace AxDDActiveReportsViewer2
{
    public class IARViewerEvents_KeyDownEvent
    {
        /// <summary>
        /// Writable on purpose: KeyDown copies this field back to its ref parameter after the
        /// handlers run.
        /// </summary>
        public short keyCode;

        public short shift;

        public IARViewerEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class IARViewerEvents_KeyPressEvent
    {
        /// <summary>
        /// Read back by KeyPress after raising, so assigning a new value here changes the key the
        /// viewer receives.
        /// </summary>
        public short keyAscii;

        public IARViewerEvents_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }

    public class IARViewerEvents_KeyUpEvent
    {
        /// <summary>
        /// Copied back by KeyUp in the same way as the KeyDown field.
        /// </summary>
        public short keyCode;

        public short shift;

        public IARViewerEvents_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class IARViewerEvents_ToolbarClickEvent
    {
        public DDActiveReportsViewer2.DDTool tool;

        public IARViewerEvents_ToolbarClickEvent(DDActiveReportsViewer2.DDTool tool)
        {
            this.tool = tool;
        }
    }

    public class IARViewerEvents__HyperLinkOldEvent
    {
        public short button;

        public string linkText;

        public IARViewerEvents__HyperLinkOldEvent(short button, string linkText)
        {
            this.button = button;
            this.linkText = linkText;
        }
    }

    public class IARViewerEvents_TOCClickEvent
    {
        public short button;

        /// <summary>
        /// Passed through from the viewer exactly as received; nothing here checks that it is in
        /// range.
        /// </summary>
        public int itemIndex;

        public int flags;

        public IARViewerEvents_TOCClickEvent(short button, int itemIndex, int flags)
        {
            this.button = button;
            this.itemIndex = itemIndex;
            this.flags = flags;
        }
    }

    public class IARViewerEvents_TOCSelChangeEvent
    {
        public int itemIndex;

        public IARViewerEvents_TOCSelChangeEvent(int itemIndex)
        {
            this.itemIndex = itemIndex;
        }
    }


    public class IARViewerEvents_FindProgressEvent
    {
        public DDActiveReportsViewer2.FindResults result;

        public IARViewerEvents_FindProgressEvent(DDActiveReportsViewer2.FindResults result)
        {
            this.result = result;
        }
    }

    public class IARViewerEvents_MouseOverEvent
    {
        public int pageX;

        public int pageY;

        public string hyperLink;

        public IARViewerEvents_MouseOverEvent(int pageX, int pageY, string hyperLink)
        {
            this.pageX = pageX;
            this.pageY = pageY;
            this.hyperLink = hyperLink;
        }
    }

    public class IARViewerEvents_hyperLinkEvent
    {
        public short button;

        /// <summary>
        /// Read back into the ref argument of hyperLink after the handlers return.
        /// </summary>
        public string link;

        public IARViewerEvents_hyperLinkEvent(short button, string link)
        {
            this.button = button;
            this.link = link;
        }
    }

    public class IARViewerEvents_PageModeChangedEvent
    {
        /// <summary>
        /// Set from the PageModeChanged callback's argument; unlike the key and link fields,
        /// nothing reads it back.
        /// </summary>
        public bool multiplePage;

        public IARViewerEvents_PageModeChangedEvent(bool multiplePage)
        {
            this.multiplePage = multiplePage;
        }
    }
}
