/*
 * Writes a usage log. It gathers descriptions of the LAN and USB devices that the main repository
 * reports as ready, then creates a new LogManager for the product version in the parameter.
 * Through that manager it saves the device list and the data and operation tallies from
 * AppGlobalVariable, then resets both tallies. Any exception is swallowed.
 */
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    class CommandSaveLog : CommandCommon, ICommand
    {
        public CommandSaveLog(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // The empty catch below swallows every failure, such as a missing "productversion"
            // key. A failure leaves the tallies unreset.
            try
            {
                // Every device entry has the same seven keys, and a null or empty source field
                // becomes "".
                List<Dictionary<string, string>> dicDevice = new List<Dictionary<string, string>>();
                if (ViewController != null && ViewController.Model != null && ViewController.Model.RepositoryInterface != null)
                {
                    if (ViewController.Model.RepositoryInterface.LanRepository != null)
                    {
                        foreach (BRILAVEL.GENNECT.One.Common.Model.LanInterface li in ViewController.Model.RepositoryInterface.LanRepository)
                        {
                            // LAN devices are logged when their ready state is ready_ok or
                            // ready_ng; other states are left out.
                            if (li.ReadyState == BRILAVEL.GENNECT.One.Common.Model.ELanReadyState.ready_ok ||
                                li.ReadyState == BRILAVEL.GENNECT.One.Common.Model.ELanReadyState.ready_ng)
                            {
                                dicDevice.Add(new Dictionary<string, string>
                                {
                                    { "model", string.IsNullOrEmpty(li.Instrument) ? "" : li.Instrument },
                                    { "address", string.IsNullOrEmpty(li.Mac) ? "" : li.Mac },
                                    { "maker", string.IsNullOrEmpty(li.Vendor) ? "" : li.Vendor },
                                    { "instrument", string.IsNullOrEmpty(li.InstrumentId) ? "" : li.InstrumentId },
                                    { "type", "lan" },
                                    { "serial", string.IsNullOrEmpty(li.Serial) ? "" : li.Serial },
                                    { "version", string.IsNullOrEmpty(li.Version) ? "" : li.Version }
                                });
                            }
                        }
                    }

                    if (ViewController.Model.RepositoryInterface.UsbRepository != null)
                    {
                        foreach (BRILAVEL.GENNECT.One.Common.Model.UsbInterface ui in ViewController.Model.RepositoryInterface.UsbRepository)
                        {
                            // USB devices have no address. Their instrument value is
                            // "Instrument#Serial", so "AB" and "42" give "AB#42", and it is empty
                            // if either part is missing.
                            if (ui.Ready == true)
                            {
                                dicDevice.Add(new Dictionary<string, string>
                                {
                                    { "model", string.IsNullOrEmpty(ui.Instrument) ? "" : ui.Instrument },
                                    { "address", "" },
                                    { "maker", string.IsNullOrEmpty(ui.Vendor) ? "" : ui.Vendor },
                                    { "instrument", string.IsNullOrEmpty(ui.Instrument) || string.IsNullOrEmpty(ui.Serial) ? "" : $"{ui.Instrument}#{ui.Serial}" },
                                    { "type", "usb" },
                                    { "serial", string.IsNullOrEmpty(ui.Serial) ? "" : ui.Serial },
                                    { "version", string.IsNullOrEmpty(ui.Version) ? "" : ui.Version }
                                });
                            }
                        }
                    }
                }

                // A fresh LogManager is created on each save and stored globally, replacing any
                // earlier one.
                AppGlobalVariable.LogManager = new LogManager(parameter["productversion"].ToString());

                AppGlobalVariable.LogManager.SaveDevice(dicDevice);
                AppGlobalVariable.LogManager.SaveData(AppGlobalVariable.LogData);
                AppGlobalVariable.LogManager.SaveOperation(AppGlobalVariable.LogOperation);
                // Reached only if all three saves succeed, so each log covers the counts gathered
                // since the last successful save.
                AppGlobalVariable.LogData = new Dictionary<string, long>();
                AppGlobalVariable.LogOperation = new Dictionary<string, long>();
            }
            catch { }
        }
    }
}
