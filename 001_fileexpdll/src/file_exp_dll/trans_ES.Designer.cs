using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.Resources;

namespace file_exp_dll
{
    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), DebuggerNonUserCode]
    internal class trans_ES
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    ResourceManager resourceManager = new ResourceManager("file_exp_dll.trans_ES", typeof(trans_ES).Assembly);
                    resourceMan = resourceManager;
                }
                return resourceMan;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        internal static string sAttrib
        {
            get
            {
                return ResourceManager.GetString("sAttrib", resourceCulture);
            }
        }

        internal static string sAutoOverwrite
        {
            get
            {
                return ResourceManager.GetString("sAutoOverwrite", resourceCulture);
            }
        }

        internal static string sBadchar
        {
            get
            {
                return ResourceManager.GetString("sBadchar", resourceCulture);
            }
        }

        internal static string sConfirmDelete
        {
            get
            {
                return ResourceManager.GetString("sConfirmDelete", resourceCulture);
            }
        }

        internal static string sCopy
        {
            get
            {
                return ResourceManager.GetString("sCopy", resourceCulture);
            }
        }

        internal static string sCopyItself
        {
            get
            {
                return ResourceManager.GetString("sCopyItself", resourceCulture);
            }
        }

        internal static string sCopyLtoR
        {
            get
            {
                return ResourceManager.GetString("sCopyLtoR", resourceCulture);
            }
        }

        internal static string sDate
        {
            get
            {
                return ResourceManager.GetString("sDate", resourceCulture);
            }
        }

        internal static string sDelete
        {
            get
            {
                return ResourceManager.GetString("sDelete", resourceCulture);
            }
        }

        internal static string sDeleted
        {
            get
            {
                return ResourceManager.GetString("sDeleted", resourceCulture);
            }
        }

        internal static string sDeskTop
        {
            get
            {
                return ResourceManager.GetString("sDeskTop", resourceCulture);
            }
        }

        internal static string sDragDrop
        {
            get
            {
                return ResourceManager.GetString("sDragDrop", resourceCulture);
            }
        }

        internal static string sEditingNotAllowed
        {
            get
            {
                return ResourceManager.GetString("sEditingNotAllowed", resourceCulture);
            }
        }

        internal static string sFileExp
        {
            get
            {
                return ResourceManager.GetString("sFileExp", resourceCulture);
            }
        }

        internal static string sInvalidSelection
        {
            get
            {
                return ResourceManager.GetString("sInvalidSelection", resourceCulture);
            }
        }

        internal static string sMove
        {
            get
            {
                return ResourceManager.GetString("sMove", resourceCulture);
            }
        }

        internal static string sMoveLtoR
        {
            get
            {
                return ResourceManager.GetString("sMoveLtoR", resourceCulture);
            }
        }

        internal static string sName
        {
            get
            {
                return ResourceManager.GetString("sName", resourceCulture);
            }
        }

        internal static string sNameBlank
        {
            get
            {
                return ResourceManager.GetString("sNameBlank", resourceCulture);
            }
        }

        internal static string sNewFolder
        {
            get
            {
                return ResourceManager.GetString("sNewFolder", resourceCulture);
            }
        }

        internal static string sNodeLabelEdit
        {
            get
            {
                return ResourceManager.GetString("sNodeLabelEdit", resourceCulture);
            }
        }

        internal static string sNotExist
        {
            get
            {
                return ResourceManager.GetString("sNotExist", resourceCulture);
            }
        }

        internal static string sNotFound
        {
            get
            {
                return ResourceManager.GetString("sNotFound", resourceCulture);
            }
        }

        internal static string sNotreeSelected
        {
            get
            {
                return ResourceManager.GetString("sNotreeSelected", resourceCulture);
            }
        }

        internal static string sOpen
        {
            get
            {
                return ResourceManager.GetString("sOpen", resourceCulture);
            }
        }

        internal static string sRename
        {
            get
            {
                return ResourceManager.GetString("sRename", resourceCulture);
            }
        }

        internal static string sSize
        {
            get
            {
                return ResourceManager.GetString("sSize", resourceCulture);
            }
        }

        internal static string sWantOverwrite
        {
            get
            {
                return ResourceManager.GetString("sWantOverwrite", resourceCulture);
            }
        }

        internal static string swCopy
        {
            get
            {
                return ResourceManager.GetString("swCopy", resourceCulture);
            }
        }

        internal static string swFile
        {
            get
            {
                return ResourceManager.GetString("swFile", resourceCulture);
            }
        }

        internal static string swFolder
        {
            get
            {
                return ResourceManager.GetString("swFolder", resourceCulture);
            }
        }

        internal static string swMove
        {
            get
            {
                return ResourceManager.GetString("swMove", resourceCulture);
            }
        }

        internal static string swRefresh
        {
            get
            {
                return ResourceManager.GetString("swRefresh", resourceCulture);
            }
        }

        internal static string swTo
        {
            get
            {
                return ResourceManager.GetString("swTo", resourceCulture);
            }
        }

        internal static string swWarning
        {
            get
            {
                return ResourceManager.GetString("swWarning", resourceCulture);
            }
        }

        internal trans_ES()
        {
        }
    }
}
