/*
 * Extension methods on RepositoryInterface that replace or read interface entries held in its
 * per-type repositories. UpdateMonitoring casts the given object to the concrete type named by the
 * enum value and writes it over the matching entry. Usb, Rs, Bt and Gpib entries match by Uuid;
 * Lan entries match by instrument and serial, Uuid or Ip. No entry is added when nothing matches.
 * GetIInstInterfaceMonitoring serves Lan entries only, by position.
 */
using System;
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.XAccess;

namespace MonitoringLibrary.XHelper
{
    public static class MonitoringHelper
    {
        #region === UpdateMonitoring(INTERFAC, RepositoryInterface) method ===

        public static void UpdateMonitoring(this RepositoryInterface instInterfaceCollection, EInstInterface type, IInstInterface objInterface)
        {
            var _UsbList = instInterfaceCollection.UsbRepository;
            var _RsList = instInterfaceCollection.RsRepository;
            var _LanList = instInterfaceCollection.LanRepository;
            var _BtList = instInterfaceCollection.BtRepository;
            var _GpibList = instInterfaceCollection.GpibRepository;

            switch (type)
            {
                // All names no single repository and is rejected, as are values outside the listed
                // cases.
                case EInstInterface.All:
                    throw new InvalidOperationException("All is not acceptable as Instrument Interface: InstInterfaceCollection.Update . .");


                case EInstInterface.Usb:
                    // The cast throws InvalidCastException when the object does not match the type
                    // value; the same holds for each case below.
                    var Usb = (UsbInterface)objInterface;

                    // Only the first entry with the same Uuid is replaced, and the loop stops
                    // there.
                    for (int index = 0; index < _UsbList.Count; index++)
                        if (_UsbList[index].Uuid == Usb.Uuid)
                        {
                            _UsbList[index] = Usb;
                            break;
                        }
                    break;

                case EInstInterface.Rs:
                    var Rs = (RsInterface)objInterface;

                    for (int index = 0; index < _RsList.Count; index++)
                        if (_RsList[index].Uuid == Rs.Uuid)
                        {
                            _RsList[index] = Rs;
                            break;
                        }
                    break;

                case EInstInterface.Lan:
                    var Lan = (LanInterface)objInterface;

                    // Checks run per entry in this order. A non-empty instrument and serial pair
                    // equal to the new one replaces the entry and stops. Otherwise an equal Uuid
                    // updates the entry and stops. Otherwise an equal Ip replaces the entry and
                    // the scan continues, so several entries sharing that Ip may all be replaced.
                    for (int index = 0; index < _LanList.Count; index++)
                        if (_LanList[index].Instrument != "" && _LanList[index].Serial != "" && _LanList[index].Instrument == Lan.Instrument && _LanList[index].Serial == Lan.Serial)
                        {
                            _LanList[index] = Lan;
                            break;
                        }
                        else if (_LanList[index].Uuid == Lan.Uuid)
                        {
                            // A Generated state replaces the whole entry. Any other state copies
                            // only Ready, ReadyState, ReadyObj and IconObj onto the existing
                            // object and leaves its other fields as they were.
                            if (Lan.ReadyState == ELanReadyState.Generated)
                                _LanList[index] = Lan;
                            else
                            {
                                _LanList[index].Ready = Lan.Ready;
                                _LanList[index].ReadyState = Lan.ReadyState;

                                _LanList[index].ReadyObj = Lan.ReadyObj;
                                _LanList[index].IconObj = Lan.IconObj;
                            }
                            break;
                        }
                        else if (_LanList[index].Ip == Lan.Ip)
                        {
                            _LanList[index] = Lan;
                        }
                    break;

                case EInstInterface.Bt:
                    var Bt = (BtInterface)objInterface;

                    for (int index = 0; index < _BtList.Count; index++)
                        if (_BtList[index].Uuid == Bt.Uuid)
                        {
                            _BtList[index] = Bt;
                            break;
                        }
                    break;

                case EInstInterface.Gpib:
                    var Gpib = (GpibInterface)objInterface;

                    for (int index = 0; index < _GpibList.Count; index++)
                        if (_GpibList[index].Uuid == Gpib.Uuid)
                        {
                            _GpibList[index] = Gpib;
                            break;
                        }
                    break;


                default:
                    throw new InvalidOperationException("Instrument's interface is invalid: InstInterfaceCollection.Add .");

            }
        }

        public static bool GetIInstInterfaceMonitoring(this RepositoryInterface instInterfaceCollection, EInstInterface type, int _Index, out IInstInterface objInterface)
        {
            var _UsbList = instInterfaceCollection.UsbRepository;
            var _RsList = instInterfaceCollection.RsRepository;
            var _LanList = instInterfaceCollection.LanRepository;
            var _BtList = instInterfaceCollection.BtRepository;
            var _GpibList = instInterfaceCollection.GpibRepository;

            objInterface = null;

            // _Index is used without a range check. Every type other than Lan throws, and a call
            // that does not throw always returns true.
            if (type == EInstInterface.Lan)
                objInterface = _LanList[_Index];
            else
                throw new InvalidOperationException("Instrument's interface is invalid: InstInterfaceCollection.Get .");

            return true;
        }


        #endregion === END UpdateMonitoring(INTERFAC, RepositoryInterface) method ===
    }
}
