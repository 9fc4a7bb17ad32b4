using System;
using System.Xml.Serialization;
using Ox.CommonApplicationServices;
using Ox.Framework.Sys;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using QtyInStockType = System.Int32;
using Ox.CommonApplicationServices;

namespace Ox.CommonApplicationServices {
}
