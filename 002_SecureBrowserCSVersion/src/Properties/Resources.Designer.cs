namespace Secure_Browser_CS_Version.Properties;

[global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0")]
[global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
[global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
internal class Resources {
    
    private static global::System.Resources.ResourceManager resourceMan;
    
    private static global::System.Globalization.CultureInfo resourceCulture;
    
    [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
    internal Resources() {
    }
    
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal static global::System.Resources.ResourceManager ResourceManager {
        get {
            if ((resourceMan == null)) {
                global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Secure_Browser_CS_Version.Properties.Resources", typeof(Resources).Assembly);
                resourceMan = temp;
            }
            return resourceMan;
        }
    }
    
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal static global::System.Globalization.CultureInfo Culture {
        get {
            return resourceCulture;
        }
        set {
            resourceCulture = value;
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _0 {
        get {
            return ResourceManager.GetStream("0", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _1 {
        get {
            return ResourceManager.GetStream("1", resourceCulture);
        }
    }
    
    internal static System.Drawing.Bitmap _1AV {
        get {
            object obj = ResourceManager.GetObject("_1AV", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _2 {
        get {
            return ResourceManager.GetStream("2", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _3 {
        get {
            return ResourceManager.GetStream("3", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _4 {
        get {
            return ResourceManager.GetStream("4", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _5 {
        get {
            return ResourceManager.GetStream("5", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _6 {
        get {
            return ResourceManager.GetStream("6", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _7 {
        get {
            return ResourceManager.GetStream("7", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _8 {
        get {
            return ResourceManager.GetStream("8", resourceCulture);
        }
    }
    
    internal static System.IO.UnmanagedMemoryStream _9 {
        get {
            return ResourceManager.GetStream("9", resourceCulture);
        }
    }
    
    internal static System.Drawing.Bitmap _new {
        get {
            object obj = ResourceManager.GetObject("_new", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap activity_gray {
        get {
            object obj = ResourceManager.GetObject("activity-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap alert_icon {
        get {
            object obj = ResourceManager.GetObject("alert_icon", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap camera_gray {
        get {
            object obj = ResourceManager.GetObject("camera-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap card_logo {
        get {
            object obj = ResourceManager.GetObject("card_logo", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap check_list {
        get {
            object obj = ResourceManager.GetObject("check-list", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap Checkmark_green {
        get {
            object obj = ResourceManager.GetObject("Checkmark_green", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap Checkmark_red {
        get {
            object obj = ResourceManager.GetObject("Checkmark_red", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap close {
        get {
            object obj = ResourceManager.GetObject("close", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap cross {
        get {
            object obj = ResourceManager.GetObject("cross", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap download_free_loops_2 {
        get {
            object obj = ResourceManager.GetObject("download-free-loops-2", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap final {
        get {
            object obj = ResourceManager.GetObject("final", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap football {
        get {
            object obj = ResourceManager.GetObject("football", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap gray_bar {
        get {
            object obj = ResourceManager.GetObject("gray-bar", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap headphone_gray {
        get {
            object obj = ResourceManager.GetObject("headphone-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap headset {
        get {
            object obj = ResourceManager.GetObject("headset", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap imageedit_15_5707427013 {
        get {
            object obj = ResourceManager.GetObject("imageedit_15_5707427013", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap keyboard_gray {
        get {
            object obj = ResourceManager.GetObject("keyboard-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap loading_img {
        get {
            object obj = ResourceManager.GetObject("loading-img", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap mic_gray {
        get {
            object obj = ResourceManager.GetObject("mic-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap mike {
        get {
            object obj = ResourceManager.GetObject("mike", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap mouse_gray {
        get {
            object obj = ResourceManager.GetObject("mouse-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap mouse_outerpanel {
        get {
            object obj = ResourceManager.GetObject("mouse_outerpanel", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap newcross {
        get {
            object obj = ResourceManager.GetObject("newcross", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap newtick {
        get {
            object obj = ResourceManager.GetObject("newtick", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap processing {
        get {
            object obj = ResourceManager.GetObject("processing", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap refresh_grey {
        get {
            object obj = ResourceManager.GetObject("refresh_grey", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap ripple {
        get {
            object obj = ResourceManager.GetObject("ripple", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap setting_icon {
        get {
            object obj = ResourceManager.GetObject("setting_icon", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap tag_loading_animation {
        get {
            object obj = ResourceManager.GetObject("tag_loading_animation", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap terms_blue {
        get {
            object obj = ResourceManager.GetObject("terms-blue", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap terms_blue_arrow {
        get {
            object obj = ResourceManager.GetObject("terms-blue-arrow", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap terms_gray {
        get {
            object obj = ResourceManager.GetObject("terms-gray", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
    
    internal static System.Drawing.Bitmap tick {
        get {
            object obj = ResourceManager.GetObject("tick", resourceCulture);
            return ((System.Drawing.Bitmap)(obj));
        }
    }
}
