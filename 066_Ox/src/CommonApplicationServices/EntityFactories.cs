/*
 * Acts as a static registry of entity factories, so callers can create domain entities through
 * contract interfaces without seeing the concrete classes. Each private nested factory is created
 * once, in a static field initialiser, and read-only static properties hand out those shared
 * instances. Most factory methods only return a new entity on each call. Two do real work: the
 * bundle factory parses a text list of items, quantities and up to three options into bundled
 * items, and it builds product identifiers through ProductFactory. The characteristic factory
 * splits delimited text into characteristics and takes bracketed codes as system names.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using System.Text.RegularExpressions;



using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.OxIO;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.Ressources;


namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Offer static acces to entity factory
    /// </summary>
    public static class EntityFactories
    {
        /// <summary>
        /// Every field is filled once, when EntityFactories is first touched, and is never
        /// reassigned. All callers of a property therefore share one factory instance for the life
        /// of the AppDomain, so any state kept on a factory is shared as well.
        /// </summary>
        private static readonly IShippingTypeFactory _ShippingTypeFactory = new InnerShippingTypeFactory();
        private static readonly ICampaignTrackingFactory _CampaignTrackingFactory = new InnerCampaignTrackingFactory();
        private static readonly IMobilePropertiesFactory _MobilePropertiesFactory = new InnerMobilePropertiesFactory();
        private static readonly IProgressStateFactory _ProgressStateFactory = new InnerProgressStateFactory();
        private static readonly IImagesListFactory _ImagesListFactory = new InnerImagesListFactory();
        private static readonly IImagesListIdFactory _ImagesListIdFactory = new InnerImagesListIdFactory();
        private static readonly ITaxRateFactory _TaxRateFactory = new InnerTaxRateFactory();
        private static readonly ICategoryFactory _CategoryFactory = new InnerCategoryFactory();
        private static readonly IProductFactory _ProductFactory = new InnerProductFactory();
        private static readonly IOrderFactory _OrderFactory = new InnerOrderFactory();
        private static readonly IImageGalleryFactory _ImageGalleryFactory = new InnerImageGalleryFactory();
        private static readonly IUserFactory _UserFactory = new InnerUserFactory();
        private static readonly ISalesRepFactory _SalesRepFactory = new InnerSalesRepFactory();
        private static readonly IOptionTypesFactory _OptionTypesFactory = new InnerOptionTypesFactory();
        private static readonly IOptionValuesFactory _OptionValuesFactory = new InnerOptionValuesFactory();
        private static readonly IOrderProgressStateLogFactory _OrderProgressStateLogFactory = new InnerOrderProgressStateLogFactory();
        private static readonly IOrderLogisticsServiceProviderFactory _OrderLogisticsServiceProviderFactory = new InnerOrderLogisticsServiceProviderFactory();
        private static readonly IProductAttributesFactory _ProductAttributesFactory = new InnerProductAttributesFactory();
        private static readonly IOrderProgressStateLogsFactory _OrderProgressStateLogListFactory = new InnerOrderProgressStateLogListFactory();
        private static readonly IOrderProgressStateHistoryFactory _OrderProgressStateHistoryFactory = new InnerOrderProgressStateHistoryFactory();

        /// <summary>
        /// The fields with the Inner prefix play the same role as those above. The properties
        /// BundleItemsFactory, CharacteristicFactory, BrandFactory and the other product-side
        /// accessors read them.
        /// </summary>
        private static readonly IRelatedProductsFactory _InnerRelatedProductsFactory = new InnerRelatedProductsFactory();
        private static readonly IBrandFactory _InnerBrandFactory = new InnerBrandFactory();
        private static readonly IProductWebBlockFactory _InnerProductWebBlockFactory = new InnerProductWebBlockFactory();
        private static readonly IProductOptionLayoutFactory _InnerProductOptionLayoutFactory = new InnerProductOptionLayoutFactory();
        private static readonly ICharacteristicFactory _InnerCharacteristicFactory = new InnerCharacteristicFactory();
        private static readonly IQuotationFactory _QuotationFactory = new InnerQuotationFactory();
        private static readonly IProductRemoteURLFactory _InnerProductRemoteURLFactory = new InnerProductRemoteURLFactory();
        private static readonly IBundleItemsFactory _InnerBundleItemsFactory = new InnerBundleItemsFactory();
        private static readonly IDiscountRuleFactory _DiscountRuleFactory = new InnerDiscountRuleFactory();
        private static readonly IProductPackagingFactory _ProductPackagingFactory = new InnerProductPackagingFactory();

        /// <summary>
        /// Creates bundle entities and parses the text form of a bundle's items. The parse calls
        /// EntityFactories.ProductFactory for product identifiers. All static fields are
        /// initialised before any instance method here can run.
        /// </summary>
        private sealed class InnerBundleItemsFactory : AbstractEntityFactory<IBundleEntity>, IBundleItemsFactory
        {
            #region IBundleItemsFactory Membres

            public IBundleEntity NewBundleEntity()
            {
                return new BundleEntity();
            }

            public IBundledItemEntity NewBundledItemEntity()
            {
                return new BundledItemEntity();
            }

            /// <summary>
            /// Combines a product identifier and a quantity into one bundled item.
            /// BundledItemEntityFormat sends every parsed item through this overload.
            /// </summary>
            public IBundledItemEntity NewBundledItemEntity(IProductIdEntity productId, int quantity)
            {
                return new BundledItemEntity(productId, quantity);
            }

            /// <summary>
            /// Un article peut avoir plusieurs options et est donc identifié par ses options
            /// </summary>
            public IDataResult<IBundledItemEntity[]> BundledItemEntityFormat(string strBundledItemEntity, string assignementSeparator, string itemSeparator, string optionSeparator)
            {
                // With the separators filled in, the item pattern reads: an optional "[digits]" id
                // (groups 1 and 2), text up to the assignment separator as SKU (group 3), that
                // separator, digits as quantity (group 4), an optional "{...}" block with no item
                // separator inside (group 5), and an optional trailing item separator. Each
                // separator follows a backslash, so a punctuation separator is matched literally.
                var articleReg = string.Format(@"(\[(\d*)\])?([^{0}]*)\{0}(\d*)(\{{[^{1}]*\}})?\{1}?", assignementSeparator, itemSeparator);
                // The option pattern reads: an optional opening brace, an optional "[digits]" id
                // (group 2), the option type up to the assignment separator (group 3), then the
                // value code (group 4). The value code stops at the option separator, at a caret
                // or at a closing brace. With "=" and ",", the block "{COLOR=RED,SIZE=L}" yields
                // COLOR/RED and then SIZE/L.
                var optionReg = string.Format(@"\{{?(\[(\d*)\])?([^{0}]*)\{0}([^{1}^}}]*)\{1}?", assignementSeparator, optionSeparator);

                // Both patterns are rebuilt on every call because they depend on the separators
                // passed in.
                var regex = new Regex(articleReg);
                var regexOption = new Regex(optionReg);

                List<IBundledItemEntity> list = new List<IBundledItemEntity>();
                // Matches are taken left to right, and text that fits no item is skipped. With
                // "=", ";" and ",", the input "[12]=3;SKU-A=2{COLOR=RED,SIZE=L};" gives two items.
                // The first has id 12, an empty SKU and quantity 3. The second has SKU "SKU-A",
                // quantity 2 and two options. An empty input has no match and returns an OK result
                // holding an empty array.
                for (var match = regex.Match(strBundledItemEntity); match.Success; match = match.NextMatch())
                {
                    string id = match.Groups[2].Value;
                    string sku = match.Groups[3].Value;
                    string qt = match.Groups[4].Value;

                    // A new identifier is created for each match, and options and id or SKU are
                    // written onto it.
                    IProductIdEntity item = EntityFactories.ProductFactory.NewProductIdEntity();
                    // The numeric id takes precedence over the SKU. For "[12]ABC=1", only OxId 12
                    // is set and "ABC" is ignored. "[]" leaves the id empty, so the SKU branch is
                    // tried instead.
                    if (!STRUtils.IsNullOrEmptyOrWhiteSpace(id) && STRUtils.IsOnlyNumber(id))
                    {
                        item.OxId = STRUtils.StrToInt(id);
                    }
                    else if (!STRUtils.IsNullOrEmptyOrWhiteSpace(sku))
                    {
                        item.ItemSKU = sku;
                    }
                    else
                    {
                        // An item with neither id nor SKU, such as "=3", ends the whole parse with
                        // an InvalidData result that carries the offending match text. Items
                        // already parsed are not returned.
                        return ResultServiceHelper.NewDataResultEmptyError_InvalidData<IBundledItemEntity[]>(STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.BundleItemInvalidFormat, match.Value));
                    }

                    // Group 5 succeeds only when a brace block followed the quantity. The whole
                    // block, braces included, is then scanned by the option pattern.
                    if (match.Groups[5].Success)
                    {
                        var matchCharact = regexOption.Match(match.Groups[5].Value);
                        // optionIndex counts option matches starting from 1. Only the first three
                        // are copied into OptionTypes1 to 3 and OptionValues1 to 3. A fourth or
                        // later option matches no case in the switch and changes nothing.
                        for (int optionIndex = 1; matchCharact.Success; optionIndex++, matchCharact = matchCharact.NextMatch())
                        {
                            id = matchCharact.Groups[2].Value;
                            string sysName = matchCharact.Groups[3].Value;
                            string valueCode = matchCharact.Groups[4].Value;



                            switch (optionIndex)
                            {
                                case 1:
                                    // Without a "[digits]" prefix, OxId becomes null rather than
                                    // zero, so the option is known only by its text. The same text
                                    // is written to both SystemName and Name.
                                    item.OptionTypes1.OxId = STRUtils.IsNullOrEmptyOrWhiteSpace(id) ? (int?)null : STRUtils.StrToInt(id);
                                    item.OptionTypes1.SystemName = item.OptionTypes1.Name = sysName;

                                    item.OptionValues1.Code = valueCode;
                                    break;

                                case 2:
                                    item.OptionTypes2.OxId = STRUtils.IsNullOrEmptyOrWhiteSpace(id) ? (int?)null : STRUtils.StrToInt(id);
                                    item.OptionTypes2.SystemName = item.OptionTypes2.Name = sysName;
                                    item.OptionValues2.Code = valueCode;
                                    break;
                                case 3:
                                    item.OptionTypes3.OxId = STRUtils.IsNullOrEmptyOrWhiteSpace(id) ? (int?)null : STRUtils.StrToInt(id);
                                    item.OptionTypes3.SystemName = item.OptionTypes3.Name = sysName;
                                    item.OptionValues3.Code = valueCode;
                                    break;
                            }
                        }
                    }
                    // The quantity is checked only after the options. For example, "SKU-A=" has an
                    // empty group 4 and fails here with the same InvalidData message that carries
                    // the match text.
                    if (STRUtils.IsNullOrEmptyOrWhiteSpace(qt))
                        return ResultServiceHelper.NewDataResultEmptyError_InvalidData<IBundledItemEntity[]>(STRUtils.Format(Ox.CommonApplicationServices.Ressources.SR.BundleItemInvalidFormat, match.Value));
                    // Group 4 holds only digits, so it goes straight to StrToInt. A quantity of
                    // "0" is not rejected here.
                    IBundledItemEntity bundledItem = NewBundledItemEntity(item, STRUtils.StrToInt(qt));
                    list.Add(bundledItem);


                }
                // This is reached only when every match produced an item. The array keeps the
                // order of the input.
                return ResultServiceHelper.NewDataResultOk<IBundledItemEntity[]>(list.ToArray());
            }

            #endregion
        }

        /// <summary>
        /// Creates packaging items and containers. Each method returns a new object, and the
        /// factory keeps no state of its own.
        /// </summary>
        private sealed class InnerProductPackagingFactory : AbstractEntityFactory<IBundleEntity>, IProductPackagingFactory
        {
            #region IProductPackagingFactory Membres

            /// <summary>
            /// The arguments go unchanged to the constructor, and price may be null.
            /// </summary>
            public IProductPackagingItemEntity NewProductPackagingItemEntity(string itemSKU, int quantity, string name, double? price)
            {
                return new ProductPackagingItemEntity(itemSKU, quantity, name, price);
            }

            public IProductPackagingEntity NewProductPackagingEntity()
            {
                return new ProductPackagingEntity();
            }

            public IProductPackagingPerPriceEntity NewProductPackagingPerPriceEntity()
            {
                return new ProductPackagingPerPriceEntity();
            }
            #endregion
        }

        /// <summary>
        /// Builds characteristic entities and parses their delimited text form. One Regex instance
        /// is held per factory, and since the factory is a shared singleton, that instance is used
        /// by every caller of CharacteristicFactory.
        /// </summary>
        private sealed class InnerCharacteristicFactory : AbstractEntityFactory<ICharacteristicsEntity>, ICharacteristicFactory
        {
            #region ICharacteristicFactory Membres

            public ICharacteristicsEntity NewCharacteristicsEntity()
            {
                return new CharacteristicsEntity();
            }

            /// <summary>
            /// Copies only OxId and ItemSKU from the identifier. identifProduct must not be null,
            /// or reading its properties throws NullReferenceException.
            /// </summary>
            public ICharacteristicsEntity NewCharacteristicsEntity(IProductIdentifEntity identifProduct)
            {
                return new CharacteristicsEntity { OxId = identifProduct.OxId, ItemSKU = identifProduct.ItemSKU };
            }

            public ICharacteristicEntity NewCharacteristicEntity()
            {
                return new CharacteristicEntity();
            }
            /// <summary>
            /// CharacteristicEntityFormat passes every parsed characteristic through this overload.
            /// values and valueCodes are stored as given, not copied by this method.
            /// </summary>
            public ICharacteristicEntity NewCharacteristicEntity(string name, string sysName, string[] values, string[] valueCodes, bool? supportAllLanguages)
            {
                return new CharacteristicEntity
                {
                    Name = name,
                    SysName = sysName,
                    Values = values,
                    ValueCodes = valueCodes,
                    SupportAllLanguages = supportAllLanguages
                };
            }

            #endregion
            /// <summary>
            /// Matches either square bracket. RegSysName is a const, so its value is available here
            /// even though it is declared after this field.
            /// </summary>
            private Regex _RegEx = new Regex(RegSysName);
            private const string RegSysName = @"[\[\]]";

            /// <summary>
            /// Retourne le SysName du champs 
            /// en recherchant les caracteres encadrés par des crochets
            /// </summary>
            /// <param name="sourceString"></param>
            /// <returns></returns>
            internal string GetSysName(string sourceString)
            {
                // The Matches check only tests whether any bracket is present. Splitting on both
                // brackets makes the text inside the last bracket pair the next-to-last element.
                // "Color[COL]" splits into "Color", "COL" and "" and returns "COL". "[A]x[B]"
                // returns "B". "a[b" gives only two parts and returns null, as does text with no
                // bracket and a null or empty string.
                if (!STRUtils.IsNullOrEmpty(sourceString) && _RegEx.Matches(sourceString).Count != 0)
                {
                    string[] elements = Regex.Split(sourceString, RegSysName);
                    if (elements.Length < 3)
                        return null;

                    // Le sysName correspond à l'avant dernier element
                    return elements[elements.Length - 2];
                }
                return null;
            }

            /// <summary>
            /// Returns the display part of a bracketed string, or null when there is no bracket.
            /// "Red[R]" gives "Red". "[R]Red" with valueCode "R" gives "Red" by removing "[R]".
            /// "[COL]Color" with a null valueCode gives "", because the text before the first
            /// bracket is empty.
            /// </summary>
            internal string GetName(string sourceString, string valueCode)
            {
                if (!STRUtils.IsNullOrEmpty(sourceString) && _RegEx.Matches(sourceString).Count != 0)
                {
                    string[] elements = Regex.Split(sourceString, RegSysName);
                    // More than three parts, or three with a non-blank last part, means text
                    // follows a closing bracket. In that case
                    // only the "[code]" part is removed and the rest of the text is kept;
                    // otherwise everything before the first bracket is returned.
                    if ((elements.Length > 3 || (elements.Length == 3 && !STRUtils.IsNullOrEmptyOrWhiteSpace(elements[2]))) && !STRUtils.IsNullOrEmptyOrWhiteSpace(valueCode) && STRUtils.Contains(sourceString, valueCode))
                    {

                        return STRUtils.StringReplace(sourceString, "[" + valueCode + "]", "", true);
                    }
                    return elements[0];
                }
                return null;
            }

            /// <summary>
            /// Correspond à une liste de ICharacteristicEntity
            /// </summary>
            public ICharacteristicEntity[] CharacteristicEntityFormat(string strCharacteristicEntity, string sepNameValue, string sepValue, string sepCharacteristic)
            {
                // Empty characteristic entries are dropped at this level. The name/value split
                // below passes no split option.
                string[] arrayCharact = STRUtils.StringToArrayString(strCharacteristicEntity, sepCharacteristic, StringSplitOptions.RemoveEmptyEntries);
                // When IsElementArray rejects the split result, the method returns null rather
                // than an empty array.
                if (CollectionUtils.IsElementArray(arrayCharact))
                {
                    List<ICharacteristicEntity> listChar = new List<ICharacteristicEntity>();
                    // With ":", "," and "|", the input "Color[COL]:Red[R],Blue|Size:L" gives two
                    // characteristics. The first is Color, with SysName COL, Values Red and Blue,
                    // and ValueCodes R. The second is Size, with no SysName, Values L and no
                    // codes.
                    foreach (string charact in arrayCharact)
                    {
                        string[] valueChar = STRUtils.StringToArrayString(charact, sepNameValue);
                        // An entity is built only when an entry splits into exactly one name part
                        // and one value part. The else branch below handles every other count.
                        if (valueChar.Length == 2)
                        {
                            string sysName = GetSysName(valueChar[0]);
                            string[] valueArray = STRUtils.StringToArrayString(valueChar[1], sepValue, StringSplitOptions.RemoveEmptyEntries);
                            // Only values that carry a code add to valueCodeList. ValueCodes is
                            // therefore not aligned by position with Values: in the example above,
                            // Values has two entries and ValueCodes has one.
                            List<string> valueCodeList = new List<string>();
                            int index = 0;
                            // index follows the position in valueArray and advances on every
                            // branch, so each value is rewritten in its own slot.
                            foreach (string value in valueArray)
                            {
                                string vsysName = GetSysName(value);
                                if (!STRUtils.IsNullOrEmpty(vsysName))
                                    valueCodeList.Add(vsysName);
                                string name = GetName(value, vsysName);
                                // A value made only of a code, such as "[R]", gets an empty name
                                // and its slot becomes null. A plain value such as "Blue" has no
                                // bracket, so GetName returns null and the original text stays.
                                if (!STRUtils.IsNullOrEmpty(name))
                                    valueArray.SetValue(name, index++);
                                else if (!STRUtils.IsNullOrEmpty(vsysName))
                                    valueArray.SetValue(null, index++);
                                else
                                    index++;

                            }

                            {
                                // If the name part contains the marker ">>>***<<<",
                                // SupportAllLanguages is set and the marker is removed, ignoring
                                // case, before the name is computed. sysName was already taken
                                // from the text that still held the marker.
                                bool supportAllLanguages = false;
                                if (!STRUtils.IsNullOrEmpty(valueChar[0]))
                                {
                                    supportAllLanguages = STRUtils.Contains(valueChar[0], ">>>***<<<");
                                    if (supportAllLanguages)
                                    {
                                        valueChar[0] = STRUtils.StringReplaceIgnoreCase(valueChar[0], ">>>***<<<", "");
                                    }

                                }

                                // A null valueCode makes GetName return the text before the first
                                // bracket, so "Color[COL]" becomes "Color". "[COL]" alone gives an
                                // empty name, so Name is set to null while SysName keeps "COL". A
                                // plain name with no bracket is left unchanged.
                                string name = GetName(valueChar[0], null);
                                if (!STRUtils.IsNullOrEmpty(name))
                                    valueChar[0] = name;
                                else if (!STRUtils.IsNullOrEmpty(sysName))
                                    valueChar[0] = null;
                                listChar.Add(NewCharacteristicEntity(valueChar[0], sysName, valueArray, valueCodeList.ToArray(), supportAllLanguages));
                            }

                        }
                        else if (listChar.Count == 0) // Exception si aucune characteristic
                            throw new Ox.Sys.ModelException.OxArgumentException("Invalid format : " + charact);
                    }
                    return listChar.ToArray();
                }
                return null;
            }

            /// <summary>
            /// Wraps the parsed array in a container. Characteristics is null when the parse
            /// returned null, and the exception from CharacteristicEntityFormat is not caught here.
            /// </summary>
            public ICharacteristicsEntity CharacteristicsEntityFormat(string strCharacteristicEntity, string sepNameValue, string sepValue, string sepCharacteristic)
            {
                ICharacteristicEntity[] character = this.CharacteristicEntityFormat(strCharacteristicEntity, sepNameValue, sepValue, sepCharacteristic);
                ICharacteristicsEntity entity = NewCharacteristicsEntity();
                entity.Characteristics = character;
                return entity;
            }
        }

        /// <summary>
        /// Each call returns a new, empty layout entity. This factory keeps no state.
        /// </summary>
        private sealed class InnerProductOptionLayoutFactory : AbstractEntityFactory<IProductOptionLayoutEntity>, IProductOptionLayoutFactory
        {
            #region IProductOptionLayoutFactory Membres

            public IProductOptionLayoutEntity NewProductOptionLayoutEntity()
            {
                return new ProductOptionLayoutEntity();
            }

            #endregion
        }

        private sealed class InnerProductWebBlockFactory : AbstractEntityFactory<IProductWebBlockEntity>, IProductWebBlockFactory
        {
            #region IProductWebBlockFactory Membres

            public IProductWebBlockEntity NewProductWebBlockEntity()
            {
                return new ProductWebBlockEntity();
            }

            #endregion
        }

        private sealed class InnerProductRemoteURLFactory : AbstractEntityFactory<IProductRemoteURLEntity>, IProductRemoteURLFactory
        {
            #region IProductRemoteURLFactory Membres

            public IProductRemoteURLEntity NewProductRemoteURLEntity()
            {
                return new ProductRemoteURLEntity();
            }

            #endregion
        }

        /// <summary>
        /// BrandEntity can also be created through ProductFactory.NewBrandEntity, and both paths
        /// build the same concrete type.
        /// </summary>
        private sealed class InnerBrandFactory : AbstractEntityFactory<IBrandEntity>, IBrandFactory
        {
            #region IBrandFactory Membres

            public IBrandEntity NewBrandEntity()
            {
                return new BrandEntity();
            }

            #endregion
        }

        /// <summary>
        /// Returns a new related-product entity on each call, with nothing cached.
        /// </summary>
        private sealed class InnerRelatedProductsFactory : AbstractEntityFactory<IRelatedProductEntity>, IRelatedProductsFactory
        {
            #region IRelatedProductsFactory Membres

            public IRelatedProductEntity NewRelatedProductEntity()
            {
                return new RelatedProductEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates the collection of order progress-state logs. The single log entry comes from
        /// OrderProgressStateLogFactory or OrderFactory, and both build
        /// OrderProgressStateLogEntity.
        /// </summary>
        private sealed class InnerOrderProgressStateLogListFactory : AbstractEntityFactory<IOrderProgressStateLogEntity>, IOrderProgressStateLogsFactory
        {
            #region IOrderProgressStateLogsFactory Membres

            public IOrderProgressStateLogsEntity NewOrderProgressStateLogListEntity()
            {
                return new OrderProgressStateLogsEntity();
            }

            #endregion
        }

        private sealed class InnerOrderProgressStateHistoryFactory : AbstractEntityFactory<IOrderProgressStateLogEntity>, IOrderProgressStateHistoryFactory
        {
            #region IOrderProgressStateHistoryFactory Membres

            public IOrderProgressStateHistoryEntity NewOrderProgressStateHistoryEntity()
            {
                return new OrderProgressStateHistoryEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates attribute containers, single attributes, text attributes and multi-valued
        /// attributes. Each method returns a new object.
        /// </summary>
        private sealed class InnerProductAttributesFactory : AbstractEntityFactory<IProductAttributesEntity>, IProductAttributesFactory
        {
            #region IProductAttributesFactory Membres

            public IProductAttributesEntity NewProductAttributesEntity()
            {
                return new ProductAttributesEntity();
            }

            public IAttribute NewProductAttributeEntity()
            {
                return new Attribute();
            }
            /// <summary>
            /// constructAll is passed unchanged to the Attribute constructor. The parameterless
            /// overload calls the constructor that takes no argument.
            /// </summary>
            public IAttribute NewProductAttributeEntity(bool constructAll)
            {
                return new Attribute(constructAll);
            }
            public IProductAttributeTextEntity NewProductAttributeTextEntity()
            {
                return new ProductAttributeTextEntity();
            }
            public IProductMultipleAttributeEntity NewProductMultipleAttributeEntity()
            {
                return new ProductMultipleAttributeEntity();
            }

            /// <summary>
            /// A null items argument yields an empty multi-attribute. Otherwise each attribute is
            /// added through the entity's own Add, in the order the enumeration returns them.
            /// </summary>
            public IProductMultipleAttributeEntity NewProductMultipleAttributeEntity(System.Collections.Generic.IEnumerable<IAttribute> items)
            {
                IProductMultipleAttributeEntity multipeAtt = NewProductMultipleAttributeEntity();
                if (items != null)
                    foreach (IAttribute att in items)
                    {
                        multipeAtt.Add(att);
                    }
                return multipeAtt;
            }

            #endregion
        }

        private sealed class InnerOrderProgressStateLogFactory : AbstractEntityFactory<IOrderProgressStateLogEntity>, IOrderProgressStateLogFactory
        {
            #region IOrderProgressStateLogFactory Membres

            public IOrderProgressStateLogEntity NewOrderProgressStateLogEntity()
            {
                return new OrderProgressStateLogEntity();
            }

            #endregion
        }

        private sealed class InnerOrderLogisticsServiceProviderFactory : AbstractEntityFactory<IOrderLogisticsServiceProviderEntity>, IOrderLogisticsServiceProviderFactory
        {
            #region IOrderLogisticsServiceProviderFactory Membres

            public IOrderLogisticsServiceProviderEntity NewOrderLogisticsServiceProviderEntity()
            {
                return new OrderLogisticsServiceProviderEntity();
            }

            #endregion
        }

        private sealed class InnerOptionTypesFactory : AbstractEntityFactory<IOptionTypesEntity>, IOptionTypesFactory
        {
            #region IOptionTypesFactory Membres

            public IOptionTypesEntity NewOptionTypesEntity()
            {
                return new OptionTypesEntity();
            }

            #endregion
        }

        private sealed class InnerOptionValuesFactory : AbstractEntityFactory<IOptionValuesEntity>, IOptionValuesFactory
        {
            #region IOptionValuesFactory Membres

            public IOptionValuesEntity NewOptionValuesEntity()
            {
                return new OptionValuesEntity();
            }

            #endregion
        }


        /// <summary>
        /// The generic argument names the concrete entity class, while the method returns it as the
        /// contract interface.
        /// </summary>
        private sealed class InnerImagesListFactory : AbstractEntityFactory<ImagesListEntity>, IImagesListFactory
        {
            #region IFactory<IImagesListEntity,ImagesListEntity> Membres

            public Ox.CommonApplicationServices.Contracts.IImagesListEntity NewImagesListEntity()
            {
                return new ImagesListEntity();
            }

            #endregion
        }

        private sealed class InnerImagesListIdFactory : AbstractEntityFactory<ImagesListIdEntity>, IImagesListIdFactory
        {
            #region IFactory<IImagesListIdEntity,ImagesListIdEntity> Membres

            public Ox.CommonApplicationServices.Contracts.IImagesListIdEntity NewImagesListIdEntity()
            {
                return new ImagesListIdEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates single tax rates and tax-rate lists.
        /// </summary>
        private sealed class InnerTaxRateFactory : AbstractEntityFactory<TaxRateEntity>, ITaxRateFactory
        {
            #region IFactory<ITaxRateEntity,TaxRateEntity> Membres

            public ITaxRateEntity NewTaxRateEntity()
            {
                return new TaxRateEntity();
            }

            /// <summary>
            /// Crée une nouvelle IntanceTaxRateListEntity
            /// </summary>
            /// <returns></returns>
            public ITaxRateListEntity NewTaxRateListEntity()
            {
                return new TaxRateListEntity();
            }

            #endregion
        }

        /// <summary>
        /// Produces the id, full and list forms of a progress state, each as a new object on every
        /// call.
        /// </summary>
        private sealed class InnerProgressStateFactory : AbstractEntityFactory<ProgressStateEntity>, IProgressStateFactory
        {
            #region IProgressStateFactory Membres

            public IProgressStateIdEntity NewProgressStateIdEntity()
            {
                return new ProgressStateIdEntity();
            }

            public IProgressStateEntity NewProgressStateEntity()
            {
                return new ProgressStateEntity();
            }

            public IProgressStateListEntity NewProgressStateListEntity()
            {
                return new ProgressStateListEntity();
            }
            #endregion

        }

        /// <summary>
        /// Creates shipping types and shipping-type lists.
        /// </summary>
        private sealed class InnerShippingTypeFactory : AbstractEntityFactory<ShippingTypeEntity>, IShippingTypeFactory
        {
            #region IShippingTypeFactory Membres
            public IShippingTypeEntity NewShippingTypeEntity()
            {
                return new ShippingTypeEntity();
            }

            /// <summary>
            /// Crée une nouvelle IntanceShippingTypeListEntity
            /// </summary>
            /// <returns></returns>
            public IShippingTypeListEntity NewShippingTypeListEntity()
            {
                return new ShippingTypeListEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates campaign-tracking entities and their list form.
        /// </summary>
        private sealed class InnerCampaignTrackingFactory : AbstractEntityFactory<CampaignTrackingEntity>, ICampaignTrackingFactory
        {
            #region ICampaignTrackingFactory Membres
            public ICampaignTrackingEntity NewCampaignTrackingEntity()
            {
                return new CampaignTrackingEntity();
            }

            /// <summary>
            /// Crée une nouvelle IntanceCampaignTrackingListEntity
            /// </summary>
            /// <returns></returns>
            public ICampaignTrackingListEntity NewCampaignTrackingListEntity()
            {
                return new CampaignTrackingListEntity();
            }

            #endregion
        }

        private sealed class InnerMobilePropertiesFactory : AbstractEntityFactory<MobilePropertiesEntity>, IMobilePropertiesFactory
        {
            #region IMobilePropertiesFactory Membres
            public IMobilePropertiesEntity NewMobilePropertiesEntity()
            {
                return new MobilePropertiesEntity();
            }
            #endregion
        }

        /// <summary>
        /// Returns a new category entity on each call.
        /// </summary>
        private sealed class InnerCategoryFactory : AbstractEntityFactory<CategoryEntity>, ICategoryFactory
        {
            #region IFactory<ICategoryEntity,CategoryEntity> Membres

            public ICategoryEntity NewCategoryEntity()
            {
                return new CategoryEntity();
            }

            #endregion

        }

        /// <summary>
        /// Creates the id, rule, price-link, custom-price, family-price and compute-mode entities
        /// used for discount rules.
        /// </summary>
        private sealed class InnerDiscountRuleFactory : AbstractEntityFactory<DiscountRuleEntity>, IDiscountRuleFactory
        {

            #region IDiscountRuleFactory Membres

            public IDiscountRuleIdEntity NewDiscountRuleIdEntity()
            {
                return new DiscountRuleIdEntity();
            }

            public IDiscountRuleEntity NewDiscountRuleEntity()
            {
                return new DiscountRuleEntity();
            }

            public IDiscountRuleLinkToProductPriceEntity NewDiscountRuleLinkToProductPriceEntity()
            {
                return new DiscountRuleLinkToProductPriceEntity();
            }
            public IDiscountRuleCustomPriceEntity NewDiscountRuleCustomPriceEntity()
            {
                return new DiscountRuleCustomPriceEntity();
            }
            public IDiscountRuleProductFamilyCustomPriceEntity NewDiscountRuleProductFamilyCustomPriceEntity()
            {
                return new DiscountRuleProductFamilyCustomPriceEntity();
            }

            public IDiscountRuleComputeModeEntity NewDiscountRuleComputeModeEntity()
            {
                return new DiscountRuleComputeModeEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates product entities together with their keys, quantities, bundles, stock updates
        /// and related sub-entities.
        /// </summary>
        private sealed class InnerProductFactory : AbstractEntityFactory<ProductEntity>, IProductFactory
        {
            #region IFactory<IProductEntity,ProductEntity> Membres

            public IProductEntity NewProductEntity(bool constructAll)
            {
                return new ProductEntity(constructAll);
            }
            /// <summary>
            /// Passes false for constructAll, the same as calling NewProductEntity(false).
            /// </summary>
            public IProductEntity NewProductEntity()
            {
                return new ProductEntity(false);
            }
            public IProductIdEntity NewProductIdEntity()
            {
                return new ProductIdEntity();
            }

            public IProductListEntity NewProductListEntity()
            {
                return new ProductListEntity();
            }
            public IQuantityEntity NewQuantityEntity()
            {
                return new QuantityEntity();
            }
            public IProductBundleEntity NewProductBundleEntity()
            {
                return new ProductBundleEntity();
            }
            public IProductKeyEntity NewProductKeyEntity()
            {
                return new ProductKeyEntity();
            }


            /// <summary>
            /// Builds the same concrete type as BrandFactory.NewBrandEntity.
            /// </summary>
            public IBrandEntity NewBrandEntity()
            {
                return new BrandEntity();
            }

            public IProductWebBlockEntity NewProductWebBlockEntity()
            {
                return new ProductWebBlockEntity();
            }

            public IProductRemoteURLEntity NewProductRemoteURLEntity()
            {
                return new ProductRemoteURLEntity();
            }
            public IPriceVATModeEntity NewPriceVATModeEntity()
            {
                return new PriceVATModeEntity();
            }

            public IUpdateItemStockEntity NewUpdateItemStockEntity()
            {
                return new UpdateItemStockEntity();
            }

            public IUpdateItemStockListEntity NewUpdateItemStockListEntity()
            {
                return new UpdateItemStockListEntity();
            }

            /// <summary>
            /// params lets callers list items inline. With no arguments the array is empty, not
            /// null. The array is converted with CollectionUtils.ArrayCastSet, typed from
            /// IUpdateItemStockEntity to UpdateItemStockEntity, before it reaches the list
            /// constructor.
            /// </summary>
            public IUpdateItemStockListEntity NewUpdateItemStockListEntity(params Ox.CommonApplicationServices.Contracts.IUpdateItemStockEntity[] quantityProductEntityArray)
            {
                return new UpdateItemStockListEntity(CollectionUtils.ArrayCastSet<IUpdateItemStockEntity, UpdateItemStockEntity>(quantityProductEntityArray));

            }

            #endregion
        }

        /// <summary>
        /// Creates orders along with their ids, summaries, details, lists, tax details, periods and
        /// log entries.
        /// </summary>
        private sealed class InnerOrderFactory : AbstractEntityFactory<OrderEntity>, IOrderFactory
        {
            #region IOrderFactory Membres

            public IOrderEntity NewOrderEntity()
            {
                return new OrderEntity();
            }

            /// <summary>
            /// Returns an IOrderBO, built from OrderBO, rather than an entity.
            /// </summary>
            public IOrderBO NewOrderBO()
            {
                return new OrderBO();
            }

            public IOrderSummaryEntity NewOrderSummaryEntity()
            {
                return new OrderSummaryEntity();
            }

            public IOrderIdEntity NewOrderIdEntity()
            {
                return new OrderIdEntity();
            }

            public IOrderDetailEntity NewOrderDetailEntity()
            {
                return new OrderDetailEntity();
            }

            public IOrderDetailBundledItemEntity NewOrderDetailBundledItemEntity()
            {
                return new OrderDetailBundledItemEntity();
            }

            public IOrderListEntity NewOrderListEntity()
            {
                return new OrderListEntity();
            }

            public IOrderIdListEntity NewOrderIdListEntity()
            {
                return new OrderIdListEntity();
            }

            public IOrderSummaryListEntity NewOrderSummaryListEntity()
            {
                return new OrderSummaryListEntity();
            }

            public IOrderTaxDetailEntity NewOrderTaxDetailEntity()
            {
                return new OrderTaxDetailEntity();
            }

            public IOrderPeriodEntity NewOrderPeriodEntity()
            {
                return new OrderPeriodEntity();
            }

            /// <summary>
            /// Builds the same type as OrderProgressStateLogFactory.NewOrderProgressStateLogEntity.
            /// </summary>
            public IOrderProgressStateLogEntity NewOrderProgressStateLogEntity()
            {
                return new OrderProgressStateLogEntity();
            }

            #endregion
        }

        /// <summary>
        /// Builds quotation entities, following the same set of shapes as the order factory.
        /// </summary>
        private sealed class InnerQuotationFactory : AbstractEntityFactory<QuotationEntity>, IQuotationFactory
        {
            #region IQuotationFactory Membres

            public IQuotationEntity NewQuotationEntity()
            {
                return new QuotationEntity();
            }

            public IQuotationSummaryEntity NewQuotationSummaryEntity()
            {
                return new QuotationSummaryEntity();
            }

            public IQuotationIdEntity NewQuotationIdEntity()
            {
                return new QuotationIdEntity();
            }

            public IQuotationDetailEntity NewQuotationDetailEntity()
            {
                return new QuotationDetailEntity();
            }

            public IQuotationDetailBundledItemEntity NewQuotationDetailBundledItemEntity()
            {
                return new QuotationDetailBundledItemEntity();
            }

            public IQuotationListEntity NewQuotationListEntity()
            {
                return new QuotationListEntity();
            }

            public IQuotationSummaryListEntity NewQuotationSummaryListEntity()
            {
                return new QuotationSummaryListEntity();
            }

            public IQuotationTaxDetailEntity NewQuotationTaxDetailEntity()
            {
                return new QuotationTaxDetailEntity();
            }

            #endregion
        }

        /// <summary>
        /// Also implements IInternalImageGalleryFactory. The public ImageGalleryFactory property
        /// exposes only IImageGalleryFactory, so reaching the internal interface requires a cast of
        /// that same instance.
        /// </summary>
        private sealed class InnerImageGalleryFactory : AbstractEntityFactory<ImageGalleryEntity>, IImageGalleryFactory, IInternalImageGalleryFactory
        {
            #region IImageGalleryFactory Membres

            /// <summary>
            /// The stream, the media type and leaveToOpen all go to FileObject unchanged.
            /// </summary>
            public IFileObject NewImage(System.IO.Stream stream, string mediaType, bool leaveToOpen)
            {
                return new FileObject(stream, mediaType, leaveToOpen);
            }

            public IFileObject NewImage(byte[] bytes, string mediaType)
            {
                return new FileObject(bytes, mediaType);
            }

            public IImageGalleryEntity NewImageGalleryEntity()
            {
                return new ImageGalleryEntity();
            }

            public IImageGalleryEntity NewImageGalleryEntity(string refPath, System.IO.FileInfo file)
            {
                return new ImageGalleryEntity(refPath, file);
            }

            /// <summary>
            /// fileName passes through FilesUtils.ExtractDirFileName here, while the overload that
            /// takes leaveToOpen hands fileName to the entity unchanged.
            /// </summary>
            public IImageGalleryEntity NewImageGalleryEntity(string fileName, System.IO.Stream imageStream)
            {
                return new ImageGalleryEntity(Ox.Framework.Sys.Utils.FilesUtils.ExtractDirFileName(fileName), imageStream);
            }

            public IImageGalleryEntity NewImageGalleryEntity(string fileName, System.IO.Stream imageStream, bool leaveToOpen)
            {
                return new ImageGalleryEntity(fileName, imageStream, leaveToOpen);
            }

            /// <summary>
            /// fileInfo must not be null. Its FullName goes through ExtractDirFileName, and the
            /// FileInfo itself is passed to the constructor as well.
            /// </summary>
            public IImageGalleryEntity NewImageGalleryEntity(System.IO.FileInfo fileInfo)
            {
                return new ImageGalleryEntity(Ox.Framework.Sys.Utils.FilesUtils.ExtractDirFileName(fileInfo.FullName), fileInfo);
            }

            public IImageGalleryEntity NewImageGalleryEntity(string fileName)
            {
                return new ImageGalleryEntity(fileName);
            }

            /// <summary>
            /// URL-based images use a separate entity type, IImageGalleryUrlEntity, with a
            /// parameterless form and a form that takes the url.
            /// </summary>
            public IImageGalleryUrlEntity NewImageGalleryEntityFromUrl()
            {
                return new ImageGalleryUrlEntity();
            }

            public IImageGalleryUrlEntity NewImageGalleryEntityFromUrl(string url)
            {
                return new ImageGalleryUrlEntity(url);
            }

            public Contracts.IImageGalleryIdEntity NewImageGalleryIdEntity()
            {
                return new ImageGalleryIdEntity();
            }

            #endregion

        }

        /// <summary>
        /// Creates users and their ids, lists and address entities.
        /// </summary>
        private sealed class InnerUserFactory : AbstractEntityFactory<UserEntity>, IUserFactory
        {
            #region IUserFactory Membres

            public IUserEntity NewUserEntity()
            {
                return new UserEntity();
            }
            /// <summary>
            /// constructAll is passed unchanged to the UserEntity constructor.
            /// </summary>
            public IUserEntity NewUserEntity(bool constructAll)
            {
                return new UserEntity(constructAll);
            }

            public IUserIdEntity NewUserIdEntity()
            {
                return new UserIdEntity();
            }

            public IUserListEntity NewUserListEntity()
            {
                return new UserListEntity();
            }

            public IUserShippingAddressEntity NewUserAddressEntity()
            {
                return new UserShippingAddressEntity();
            }

            public IUserShippingAddressLabelsEntity NewUserAddressLabelsEntity()
            {
                return new UserShippingAddressLabelsEntity();
            }

            /// <summary>
            /// Returns a UserAddressIdEntity typed as IUserShippingAddressIdEntity.
            /// </summary>
            public IUserShippingAddressIdEntity NewUserAddressIdEntity()
            {
                return new UserAddressIdEntity();
            }

            #endregion
        }

        /// <summary>
        /// Creates sales representatives together with their ids and lists.
        /// </summary>
        private sealed class InnerSalesRepFactory : AbstractEntityFactory<SalesRepEntity>, ISalesRepFactory
        {
            #region ISalesRepFactory Membres

            public ISalesRepEntity NewSalesRepEntity()
            {
                return new SalesRepEntity();
            }

            public ISalesRepIdEntity NewSalesRepIdEntity()
            {
                return new SalesRepIdEntity();
            }

            public ISalesRepListEntity NewSalesRepListEntity()
            {
                return new SalesRepListEntity();
            }

            #endregion
        }

        /// <summary>
        /// The public accessors return the shared instances through their contract interfaces,
        /// which keeps the nested classes private. Each getter only reads a readonly field set
        /// during type initialisation, so it never returns null.
        /// </summary>
        public static IProductPackagingFactory ProductPackagingFactory
        {
            get
            {
                return _ProductPackagingFactory;
            }
        }
        /// <summary>
        /// Reads _InnerBundleItemsFactory, the single instance that also parses bundle text.
        /// </summary>
        public static IBundleItemsFactory BundleItemsFactory
        {
            get
            {
                return _InnerBundleItemsFactory;
            }
        }



        /// <summary>
        /// Returns the characteristic factory, including the shared Regex used by its parsing
        /// helpers.
        /// </summary>
        public static ICharacteristicFactory CharacteristicFactory
        {
            get
            {
                return _InnerCharacteristicFactory;
            }
        }

        public static IProductOptionLayoutFactory ProductOptionLayoutFactory
        {
            get
            {
                return _InnerProductOptionLayoutFactory;
            }
        }

        public static IProductWebBlockFactory ProductWebBlockFactory
        {
            get
            {
                return _InnerProductWebBlockFactory;
            }
        }
        
        public static IProductRemoteURLFactory ProductRemoteURLFactory
        {
            get
            {
                return _InnerProductRemoteURLFactory;
            }
        }

        public static IBrandFactory BrandFactory
        {
            get
            {
                return _InnerBrandFactory;
            }
        }


        public static IRelatedProductsFactory RelatedProductsFactory
        {
            get
            {
                return _InnerRelatedProductsFactory;
            }
        }

        /// <summary>
        /// Fabrique permettant d'instancier une IOrderProgressStateHistoryEntity
        /// </summary>
        public static IOrderProgressStateHistoryFactory OrderProgressStateHistoryFactory { get { return _OrderProgressStateHistoryFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IOrderProgressStateLogsEntity
        /// </summary>
        public static IOrderProgressStateLogsFactory OrderProgressStateLogListFactory { get { return _OrderProgressStateLogListFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IProductAttributesEntity
        /// </summary>
        public static IProductAttributesFactory ProductAttributesFactory { get { return _ProductAttributesFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IOrderProgressStateLogEntity
        /// </summary>
        public static IOrderProgressStateLogFactory OrderProgressStateLogFactory { get { return _OrderProgressStateLogFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IOrderLogisticsServiceProviderEntity
        /// </summary>
        public static IOrderLogisticsServiceProviderFactory OrderLogisticsServiceProviderFactory { get { return _OrderLogisticsServiceProviderFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IProgressStateEntity
        /// </summary>
        public static IProgressStateFactory ProgressStateFactory { get { return _ProgressStateFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une ITaxRateEntity
        /// </summary>
        public static ITaxRateFactory TaxRateFactory { get { return _TaxRateFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IImagesListEntity
        /// </summary>
        public static IImagesListFactory ImagesListFactory { get { return _ImagesListFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IImagesListIdEntity
        /// </summary>
        public static IImagesListIdFactory ImagesListIdFactory { get { return _ImagesListIdFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IShippingTypeEntity
        /// </summary>
        public static IShippingTypeFactory ShippingTypeFactory { get { return _ShippingTypeFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une ICampaignTrackingEntity
        /// </summary>
        public static ICampaignTrackingFactory CampaignTrackingFactory { get { return _CampaignTrackingFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IMobilePropertiesEntity
        /// </summary>
        public static IMobilePropertiesFactory MobilePropertiesFactory { get { return _MobilePropertiesFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une ICategoryEntity
        /// </summary>
        public static ICategoryFactory CategoryFactory { get { return _CategoryFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IDiscountRuleEntity
        /// </summary>
        public static IDiscountRuleFactory DiscountRuleFactory { get { return _DiscountRuleFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IUserEntity
        /// </summary>
        public static IUserFactory UserFactory { get { return _UserFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IImageGalleryEntity
        /// </summary>
        public static IImageGalleryFactory ImageGalleryFactory { get { return _ImageGalleryFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IOrderEntity
        /// </summary>
        public static IOrderFactory OrderFactory { get { return _OrderFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une IQuotationEntity
        /// </summary>
        public static IQuotationFactory QuotationFactory { get { return _QuotationFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IProductEntity
        /// </summary>
        public static IProductFactory ProductFactory { get { return _ProductFactory; } }
        /// <summary>
        /// Fabrique permettant d'instancier une ISalesRepEntity
        /// </summary>
        public static ISalesRepFactory SalesRepFactory { get { return _SalesRepFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IOptionTypesEntity
        /// </summary>
        public static IOptionTypesFactory OptionTypesFactory { get { return _OptionTypesFactory; } }

        /// <summary>
        /// Fabrique permettant d'instancier une IOptionValuesEntity
        /// </summary>
        public static IOptionValuesFactory OptionValuesFactory { get { return _OptionValuesFactory; } }


    }


}
