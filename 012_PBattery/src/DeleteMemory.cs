/*
 * Clears selected memory units on an instrument over a USB serial link. Run opens an HUsbClient
 * from CommUsb's port and baud rate, then sends a ":MEM:CLEAR" command for each selected unit. It
 * records the name of every unit it clears. It stops at the first failure and returns false, and
 * the finally block closes the connection on every path. A true result means every selected unit
 * was cleared.
 */
using System;
using System.Collections.Generic;
using PluginContract;
using BRILAVEL.GENNECT.Communication;

namespace PBattery
{
    public class DeleteMemory
    {
        //USB 情報
        public CommInfoUsb CommUsb { get; set; }

        //削除する対象のメモリ
        public Dictionary<EMemUnit, bool> Selected { get; set; }

        public DeleteMemory(CommInfoUsb _usb,
                            Dictionary<EMemUnit, bool> _selected)
        {
            this.CommUsb = _usb;
            this.Selected = _selected;
        }

        /// <summary>
        /// _deleted is assigned before any step can fail, so after a false result it still lists
        /// the units cleared before the failure.
        /// </summary>
        public bool Run(out List<string> _deleted)
        {
            bool bRet = false;

            _deleted = new List<string>();
            HUsbClient com = new HUsbClient(this.CommUsb.Com, this.CommUsb.BaudRate);
            try
            {
                if (!com.Connect())
                {
                    return bRet;
                }
                // Units are cleared in the dictionary's enumeration order. If no unit is selected,
                // Run connects, sends nothing and returns true.
                foreach (var item in this.Selected)
                {
                    EMemUnit e_mem = item.Key;
                    bool selected = item.Value;

                    //選ばれていないときは削除しない
                    if(!selected){
                        continue;
                    }

                    string Ret = "";
                    bool query_ret = false;
                    // Both supported model types use the same command. Any other model sets
                    // query_ret to false, so Run fails on the first selected unit.
                    switch (BatteryConst.GetBatteryInstrumentType(CommUsb.Model))
                    {
		                case EBInstrumentType._BT3554:
                            query_ret = com.SendReceive(string.Format(":MEM:CLEAR {0}\r\n", BatteryConst.GetUnitNameSys(e_mem)),
                                                        out Ret, "\r\n", 1, null, 1000, true);
			                break;
		                case EBInstrumentType._3554:
                            query_ret = com.SendReceive(string.Format(":MEM:CLEAR {0}\r\n", BatteryConst.GetUnitNameSys(e_mem)),
                                                        out Ret, "\r\n", 1, null, 1000, true);
			                break;
		                default:
			                query_ret = false;
			                break;
                    }

                    //Clear メッセージ送信エラー
                    if (!query_ret)
                    {
                        // Returning here still runs the finally block, which closes the port.
                        // Units cleared earlier are not restored.
                        return bRet;
                    }
                    _deleted.Add(BatteryConst.GetUnitNameSys(e_mem));
                }
            }
            catch (Exception ee)
            {
                // An exception is shown to the user as an error message, and Run returns false.
                PluginContract.Helper.MessageHelper.ShowMsgError(ee.Message);
                return bRet;
            }
            finally
            {
                com.Close();
            }

            bRet = true;

            return bRet;
        }

    }
}
