/*
 * Starts real-time monitoring from a ProductList and a logging configuration built by
 * CommandSettingMonitor. It hands both to the real-time main controller, registers each product's
 * model and serial for external communication, and then starts measuring. SetProducts must precede
 * QMeasStart so the measurement runs on these products.
 */
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;
using System.Linq;

namespace MonitoringLibrary
{
    class CommandRunMonitor : CommandCommon, ICommand
    {
        public CommandRunMonitor(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            ProductList productList = parameter["productList"] as ProductList;
            Dictionary<string, object> loggingConfiguration = new Dictionary<string, object>();
            loggingConfiguration = parameter["loggingConfiguration"] as Dictionary<string, object>;

            // A null list becomes an empty one, so the loop and the feature update below run over
            // nothing.
            if (productList == null)
            {
                productList = new ProductList();
            }

            int channelCount = 0;
            foreach (ProductBase product in productList.Products)
            {
                Dictionary<string, string> channels = product.CommonConfiguration["channels"] as Dictionary<string, string>;
                channelCount += channels != null ? channels.Count : 0;
            }

            // Unboxing casts: intervalMs must be an int, duration a TimeSpan and devideCount a
            // long, which are the types CommandSettingMonitor stores.
            int interval = (int)loggingConfiguration["intervalMs"];
            TimeSpan measureLimit = (TimeSpan)loggingConfiguration["duration"];
            long devideCount = (long)loggingConfiguration["devideCount"];
                   
            // A zero duration means no limit, and devideCount stays as given. For example, a 1,000
            // ms interval and a one-hour duration give 3,600,000 / 1,000 = 3,600, so a count of
            // 10,000 is cut to 3,600.
            if (!measureLimit.Equals(TimeSpan.Zero))
            {
                //限界サイズの算出
                devideCount = Math.Min(devideCount, (long)(measureLimit.TotalMilliseconds / interval));
            }
            ViewController.RTMainController.SetProducts(productList, loggingConfiguration, ViewController);
            if (CommFeatureManager.Load() is CommFeatureManager result)
            {
                result.Update(CommFeatureType.ExternalCommunication, (from p in productList.Products
                                                                      select new ModelSerialInfo(p.Model, p.Serial)).ToList());
            }
            ViewController.RTMainController.QMeasStart();
        }
    }
}
