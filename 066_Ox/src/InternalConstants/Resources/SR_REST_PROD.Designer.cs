#pragma warning disable 1591
namespace Ox.InternalConstants.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class SR_REST_PROD {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal SR_REST_PROD() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) {
                    resourceMan = new global::System.Resources.ResourceManager("Ox.InternalConstants.Resources.SR_REST_PROD", typeof(SR_REST_PROD).Assembly);
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string AuthenticationService {
            get {
                return ResourceManager.GetString("AuthenticationService", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string DiscountRuleServices {
            get {
                return ResourceManager.GetString("DiscountRuleServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ImageGalleryServices {
            get {
                return ResourceManager.GetString("ImageGalleryServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ImagesListServices {
            get {
                return ResourceManager.GetString("ImagesListServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string OrderServices {
            get {
                return ResourceManager.GetString("OrderServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ProductAttributesService {
            get {
                return ResourceManager.GetString("ProductAttributesService", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ProductServices {
            get {
                return ResourceManager.GetString("ProductServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ProductWebBlockServices {
            get {
                return ResourceManager.GetString("ProductWebBlockServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ProgressStateServices {
            get {
                return ResourceManager.GetString("ProgressStateServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string Root {
            get {
                return ResourceManager.GetString("Root", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string SalesRepServices {
            get {
                return ResourceManager.GetString("SalesRepServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string ShippingTypeServices {
            get {
                return ResourceManager.GetString("ShippingTypeServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string TaxRateServices {
            get {
                return ResourceManager.GetString("TaxRateServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string TokenServices {
            get {
                return ResourceManager.GetString("TokenServices", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Returns the formatted resource string.
        /// </summary>
        internal static string UserServices {
            get {
                return ResourceManager.GetString("UserServices", resourceCulture);
            }
        }
    }
}
#pragma warning restore 1591
