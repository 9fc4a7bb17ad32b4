using System;
using System.Linq;
using System.Text;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio.OxIO;
using Xunit;

namespace Ox.Tests
{
    /// <summary>Entities and validators as a caller uses them.</summary>
    public class EntityEditTests
    {
        /// <summary>Reads the array, adds one item and assigns it back, the way items are added.</summary>
        private static void AddOneAndCheck<T>(Func<T> newItem, Func<T[]> get, Action<T[]> set) where T : PRISATROObject
        {
            T first = newItem();
            set(new[] { first });
            T second = newItem();
            set(get().Concat(new[] { second }).ToArray());

            Assert.Equal(new[] { first, second }, get());
            Assert.False(first.PRISATRODisposing);
        }

        [Fact]
        public void ItemAddedToAnArrayAssignedBackKeepsTheOthersAlive()
        {
            OrderDetailEntity detail = (OrderDetailEntity)EntityFactories.OrderFactory.NewOrderDetailEntity();
            AddOneAndCheck(() => (OrderDetailBundledItemEntity)EntityFactories.OrderFactory.NewOrderDetailBundledItemEntity(),
                () => detail.OrderDetailBundledItems, v => detail.OrderDetailBundledItems = v);

            OrderIdListEntity ids = (OrderIdListEntity)EntityFactories.OrderFactory.NewOrderIdListEntity();
            AddOneAndCheck(() => (OrderIdEntity)EntityFactories.OrderFactory.NewOrderIdEntity(),
                () => ids.OrderIdList, v => ids.OrderIdList = v);

            QuotationDetailEntity line = (QuotationDetailEntity)EntityFactories.QuotationFactory.NewQuotationDetailEntity();
            AddOneAndCheck(() => (QuotationDetailBundledItemEntity)EntityFactories.QuotationFactory.NewQuotationDetailBundledItemEntity(),
                () => line.QuotationDetailBundledItems, v => line.QuotationDetailBundledItems = v);

            QuotationSummaryListEntity summaries = (QuotationSummaryListEntity)EntityFactories.QuotationFactory.NewQuotationSummaryListEntity();
            AddOneAndCheck(() => (QuotationSummaryEntity)EntityFactories.QuotationFactory.NewQuotationSummaryEntity(),
                () => summaries.QuotationList, v => summaries.QuotationList = v);

            UserListEntity users = (UserListEntity)EntityFactories.UserFactory.NewUserListEntity();
            AddOneAndCheck(() => (UserIdEntity)EntityFactories.UserFactory.NewUserIdEntity(),
                () => users.UserListID, v => users.UserListID = v);
        }

        [Fact]
        public void CharacteristicValueKeepsTheTextAfterItsCode()
        {
            ICharacteristicEntity[] characteristics = EntityFactories.CharacteristicFactory.CharacteristicEntityFormat("Colour[col]:Red[r] dark,Blue[b]", ":", ",", ";");

            ICharacteristicEntity colour = Assert.Single(characteristics);
            Assert.Equal(new[] { "Red dark", "Blue" }, colour.Values);
            Assert.Equal(new[] { "r", "b" }, colour.ValueCodes);
        }

        [Fact]
        public void EditedCloneOfAProductLeavesTheOriginalAsItWas()
        {
            ProductEntity product = (ProductEntity)EntityFactories.ProductFactory.NewProductEntity(true);
            product.Name = "Mug";
            product.ProductImagesListEntity.Add((ImagesListIdEntity)EntityFactories.ImagesListIdFactory.NewImagesListIdEntity());

            ProductEntity copy = (ProductEntity)product.Clone();
            copy.Name = "Cup";
            copy.ProductImagesListEntity.Clear();

            Assert.Equal("Mug", product.Name);
            Assert.Single(product.ImagesList);
        }

        [Fact]
        public void InitialisedImageSlotsHoldTheirOwnFileNames()
        {
            ProductEntity product = (ProductEntity)EntityFactories.ProductFactory.NewProductEntity();
            product.InitImagesList((ImagesListEntity)EntityFactories.ImagesListFactory.NewImagesListEntity());

            product.ImagesList[1].ImgFileName = "side.jpg";

            Assert.Equal(10, product.ImagesList.Length);
            Assert.Equal(1, product.CountImages());
        }

        [Fact]
        public void SecondDisposeRaisesTheEventsOnce()
        {
            PRISATROObject item = new PRISATROObject();
            int disposed = 0, explicitDisposed = 0;
            item.Disposed += (s, e) => disposed++;
            item.ExpliciteDisposed += (s, e) => explicitDisposed++;

            item.Dispose();
            item.Dispose();

            Assert.Equal(1, disposed);
            Assert.Equal(1, explicitDisposed);
        }
    }

    public class EntityValidatorTests
    {
        [Fact]
        public void TooLongPasswordIsRefusedWithoutShowingIt()
        {
            IUserEntity user = EntityFactories.UserFactory.NewUserEntity();
            user.Password = "secret-password-1234567";

            IResult result = ServiceValidatorHelper.GetServiceValidator(user).Validate(user);

            Assert.True(result.IsError);
            Assert.Contains("password is too long", result.ErrorDetails);
            Assert.DoesNotContain(user.Password, result.ErrorDetails);
        }

        [Fact]
        public void AttachmentWithoutFileNameIsRefused()
        {
            IOrderProgressStateLogEntity entry = EntityFactories.OrderProgressStateLogFactory.NewOrderProgressStateLogEntity();
            entry.OrderID = 42;
            entry.ProgressStateID = 3;
            entry.Attachment = new BinStreamObject(Encoding.ASCII.GetBytes("delivery note of order 42"));

            IResult result = ServiceValidatorHelper.GetServiceValidator(entry).Validate(entry);

            Assert.True(result.IsError);
            Assert.Equal("The attachment file is required.", result.ErrorDetails);
        }

        [Fact]
        public void InvoiceFileOfAnUnsupportedTypeIsRefused()
        {
            IOrderProgressStateLogEntity entry = EntityFactories.OrderProgressStateLogFactory.NewOrderProgressStateLogEntity();
            entry.OrderID = 42;
            entry.ProgressStateID = 3;
            entry.InvoiceFileName = "invoice.exe";

            IResult result = ServiceValidatorHelper.GetServiceValidator(entry).Validate(entry);

            Assert.True(result.IsError);
            Assert.Equal("File type not authorized (.exe).", result.ErrorDetails);
        }
    }
}
