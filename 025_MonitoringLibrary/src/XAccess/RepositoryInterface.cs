/*
 * Keeps one list of instrument connections per transport (USB, LAN, RS-232C, Bluetooth, GPIB) and
 * provides add, update, find, delete and clear operations. These operations pick the target list
 * from the object's runtime type or from an EInstInterface value. The LAN list gets the most
 * handling. It can hold placeholder entries whose IsEmpty is true, which the insert, delete, count
 * and sort methods treat specially, and it is saved to and reloaded from JSON files under the
 * application data paths. The constructor that takes a MainViewController also loads the
 * function-to-instrument definitions, the compatible-version definitions and the LAN port item
 * list, which the filter and availability checks read later. Icon and plugin lookups go through
 * that controller's plugin manager, so they need an instance built with a controller.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.Serialization.Json;
using System.Text;
using System.Windows.Forms;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using MonitoringLibrary.Properties;
using MonitoringLibrary.XController;
using PluginContract;
using PluginContract.Helper;
using Serializer = BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

namespace MonitoringLibrary.XAccess
{
    public class RepositoryInterface
    {
        /// <summary>
        /// Owning controller, set only by the constructor that takes one and null after the
        /// parameterless constructor. GetMapModelDeviceIcon and GetPluginInterfaceImport read
        /// Controller.Model, so they, and the LAN loaders that call GetMapModelDeviceIcon, need
        /// this set.
        /// </summary>
        private MainViewController mController;

        /// <summary>
        /// Both constructors create all five lists, so they start non-null. Only the public setters
        /// can replace them with another list or with null, which is why Find and Delete still test
        /// for null.
        /// </summary>
        private List<UsbInterface> mUsbRepository;
        private List<LanInterface> mLanRepository;
        private List<RsInterface> mRsRepository;
        private List<BtInterface> mBtRepository;
        private List<GpibInterface> mGpibRepository;

        /// <summary>
        /// Created in the controller constructor with a reference to this repository; the
        /// parameterless constructor leaves it null.
        /// </summary>
        private LanUpdator mLanUpdator;

        /// <summary>
        /// Maps each functionality type to its per-interface list of model prefixes.
        /// FilterLanRepository indexes into it directly, so it must be loaded, which happens only
        /// in the controller constructor.
        /// </summary>
        private FunctionInstrumentDefine mFunctionInstrumentDefine;
        /// <summary>
        /// Maps each functionality type to minimum firmware versions keyed by model prefix. The
        /// parameterless constructor never assigns it, so it stays null there, and each
        /// availability check tests for null and returns false.
        /// </summary>
        private FunctionCompatibleVersionDefine mFunctionCompatibleVersionDefine;

        /// <summary>
        /// Port choices for LAN instruments: the default items from settings, or the list built
        /// from the enum, plus any port numbers the user added. GetLanInstrumentPortItemRepository
        /// fills it, and the add, clear and save port methods change or read it.
        /// </summary>
        private List<InstrumentPortItem> mLanInstrumentPortRepository;
        public MainViewController Controller
        {
            get { return mController; }
        }


        /// <summary>
        /// The setters replace the whole list reference, so a caller still holding the previous
        /// list will not see later changes made through this class.
        /// </summary>
        public List<UsbInterface> UsbRepository
        {
            get { return mUsbRepository; }
            set { mUsbRepository = value; }
        }

        public List<LanInterface> LanRepository
        {
            get { return mLanRepository; }
            set { mLanRepository = value; }
        }

        public List<RsInterface> RsRepository
        {
            get { return mRsRepository; }
            set { mRsRepository = value; }
        }

        public List<BtInterface> BtRepository
        {
            get { return mBtRepository; }
            set { mBtRepository = value; }
        }

        public List<GpibInterface> GpibRepository
        {
            get { return mGpibRepository; }
            set { mGpibRepository = value; }
        }

        public LanUpdator LanUpdator
        {
            get { return mLanUpdator; }
        }

        public FunctionInstrumentDefine FunctionInstrumentDefine
        {
            get { return mFunctionInstrumentDefine; }
        }

        public FunctionCompatibleVersionDefine FunctionCompatibleVersionDefine
        {
            get { return mFunctionCompatibleVersionDefine; }
        }

        /// <summary>
        /// Returns the live list rather than a copy, so callers that change it change the
        /// repository's port items.
        /// </summary>
        public List<InstrumentPortItem> LanInstrumentPortRepository
        {
            get { return mLanInstrumentPortRepository; }
        }

        /// <summary>
        /// Creates only empty lists. The controller, LAN updater and both definition objects stay
        /// null, so filtering, version checks and plugin lookups are unusable on such an instance.
        /// </summary>
        public RepositoryInterface()
        {
            mUsbRepository = new List<UsbInterface>();
            mLanRepository = new List<LanInterface>();
            mRsRepository = new List<RsInterface>();
            mBtRepository = new List<BtInterface>();
            mGpibRepository = new List<GpibInterface>();

            mController = null;
            mLanUpdator = null;
            mFunctionInstrumentDefine = null;
        }

        /// <summary>
        /// Order matters here: the lists exist before LanUpdator receives this instance, the
        /// definition objects load before anything filters or checks versions, and the port
        /// repository load comes last and falls back to an enum-built list on failure.
        /// </summary>
        public RepositoryInterface(MainViewController controler)
        {
            mUsbRepository = new List<UsbInterface>();
            mLanRepository = new List<LanInterface>();
            mRsRepository = new List<RsInterface>();
            mBtRepository = new List<BtInterface>();
            mGpibRepository = new List<GpibInterface>();

            mController = controler;
            mLanUpdator = new LanUpdator(this);

            GetFunctionCompatibleVersionDefine();
            GetFunctionInstrumentDefine();
            GetLanInstrumentPortItemRepository();
        }

        /// <summary>
        /// Merges the chosen transport list of another repository into this one. Existing entries
        /// keep their order, the other repository's entries follow, and Distinct drops repeats
        /// using the element type's equality. The list reference is replaced, not changed in place.
        /// USB and any other value leave both repositories as they are.
        /// </summary>
        public void Synchronize(EInstInterface type, RepositoryInterface repository)
        {
            switch (type)
            {
                case EInstInterface.LAN:
                    // Example: this list [A, B] and the other list [B, C] become [A, B, C] when
                    // the two B entries compare equal; otherwise the result is [A, B, B, C].
                    LanRepository = LanRepository.Concat(repository.LanRepository).Distinct().ToList();
                    break;
                case EInstInterface.RS232C:
                    RsRepository = RsRepository.Concat(repository.RsRepository).Distinct().ToList();
                    break;
                case EInstInterface.BLUETOOTH:
                    BtRepository = BtRepository.Concat(repository.BtRepository).Distinct().ToList();
                    break;
                case EInstInterface.GPIB:
                    GpibRepository = GpibRepository.Concat(repository.GpibRepository).Distinct().ToList();
                    break;
                case EInstInterface.USB:
                default:
                    break;
            }
        }

        /// <summary>
        /// Appends to the list that matches the runtime type of obj. A null or an object of another
        /// type matches none of the type tests, so it is silently ignored. For LAN this puts the
        /// entry after any placeholder, whereas AddToBottom keeps the placeholder last.
        /// </summary>
        public void Add(IInstInterface obj)
        {
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;
                mUsbRepository.Add(usb);
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;
                mLanRepository.Add(lan);
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;
                mRsRepository.Add(rs);
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;
                mBtRepository.Add(bt);
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;
                mGpibRepository.Add(gpib);
            }
        }

        /// <summary>
        /// Inserts at index 0, so the most recent addition shows first. UpdateOrAddToTop falls back
        /// to this when no existing entry matches.
        /// </summary>
        public void AddToTop(IInstInterface obj)
        {
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;
                mUsbRepository.Insert(0, usb);
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;
                mLanRepository.Insert(0, lan);
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;
                mRsRepository.Insert(0, rs);
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;
                mBtRepository.Insert(0, bt);
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;
                mGpibRepository.Insert(0, gpib);
            }
        }

        /// <summary>
        /// Appends the entry for every transport except LAN. For LAN the new entry goes in front of
        /// the last placeholder, so a trailing placeholder row stays at the end of the list.
        /// </summary>
        public void AddToBottom(IInstInterface obj)
        {
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;
                mUsbRepository.Add(usb);
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;

                if (mLanRepository.Count == 0)
                {
                    mLanRepository.Add(lan);
                    return;
                }

                // Example: for [A, empty], GetLastEmptyIndexLan returns 1, and inserting at 1
                // gives [A, new, empty]. With no placeholder it returns -1 and the entry is
                // appended.
                var lastEmptyIndex = GetLastEmptyIndexLan();
                if (lastEmptyIndex < 0)
                {
                    mLanRepository.Add(lan);
                    return;
                }

                mLanRepository.Insert(lastEmptyIndex, lan);
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;
                mRsRepository.Add(rs);
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;
                mBtRepository.Add(bt);
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;
                mGpibRepository.Add(gpib);
            }
        }

        /// <summary>
        /// Returns true only for a LAN object when some stored entry has the same Ip and Port and
        /// is Ready. Any other transport type always yields false.
        /// </summary>
        public bool IsContainReady(IInstInterface obj)
        {
            var isContains = false;
            if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;
                foreach (var card in mLanRepository)
                {
                    if (card.Ip == lan.Ip && card.Port == lan.Port && card.Ready)
                    {
                        isContains = true;
                        break;
                    }
                }
            }
            return isContains;
        }

        /// <summary>
        /// Replaces the first stored entry whose Uuid equals the incoming Uuid and skips stored
        /// entries with a null or empty Uuid. Nothing is added when no entry matches. The slot gets
        /// the new object, so references to the old object are not updated.
        /// </summary>
        public void Update(IInstInterface obj)
        {
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;

                for (int i = 0; i < mUsbRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mUsbRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mUsbRepository[i].Uuid == usb.Uuid)
                    {
                        mUsbRepository[i] = usb;
                        break;
                    }
                }
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;

                for (int i = 0; i < mLanRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mLanRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mLanRepository[i].Uuid == lan.Uuid)
                    {
                        mLanRepository[i] = lan;
                        break;
                    }
                }
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;

                for (int i = 0; i < mRsRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mRsRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mRsRepository[i].Uuid == rs.Uuid)
                    {
                        mRsRepository[i] = rs;
                        break;
                    }
                }
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;
                for (int i = 0; i < mBtRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mBtRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mBtRepository[i].Uuid == bt.Uuid)
                    {
                        mBtRepository[i] = bt;
                        break;
                    }
                }
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;

                for (int i = 0; i < mGpibRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mGpibRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mGpibRepository[i].Uuid == gpib.Uuid)
                    {
                        mGpibRepository[i] = gpib;
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Uses the same Uuid matching as Update, but adds the object with AddToTop when nothing
        /// matches. isExist records whether a replacement already happened.
        /// </summary>
        public void UpdateOrAddToTop(IInstInterface obj)
        {
            bool isExist = false;
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;

                for (int i = 0; i < mUsbRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mUsbRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mUsbRepository[i].Uuid == usb.Uuid)
                    {
                        isExist = true;
                        mUsbRepository[i] = usb;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToTop(obj);
                }
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;

                for (int i = 0; i < mLanRepository.Count; i++)
                {
                    // LAN entries match in two ways. The first is an equal non-empty Uuid. The
                    // second applies to a non-placeholder entry that is Ready and has the same
                    // Instrument and Serial, which counts as the same device even under a
                    // different Uuid and is replaced.
                    if (!string.IsNullOrEmpty(mLanRepository[i].Uuid) && mLanRepository[i].Uuid == lan.Uuid)
                    {
                        isExist = true;
                        mLanRepository[i] = lan;
                        break;
                    }
                    else if (!mLanRepository[i].IsEmpty)
                    {
                        // Example: a stored entry with Uuid u1, Ready, model M and serial S is
                        // replaced by an incoming entry with Uuid u2, model M and serial S. If the
                        // stored entry is not Ready, the incoming entry is inserted at the top
                        // instead.
                        if (mLanRepository[i].Ready && mLanRepository[i].Instrument == lan.Instrument && mLanRepository[i].Serial == lan.Serial)
                        {
                            isExist = true;
                            mLanRepository[i] = lan;
                            break;
                        }
                    }
                }

                if (!isExist)
                {
                    AddToTop(obj);
                }
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;

                for (int i = 0; i < mRsRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mRsRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mRsRepository[i].Uuid == rs.Uuid)
                    {
                        isExist = true;
                        mRsRepository[i] = rs;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToTop(obj);
                }
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;

                for (int i = 0; i < mBtRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mBtRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mBtRepository[i].Uuid == bt.Uuid)
                    {
                        isExist = true;
                        mBtRepository[i] = bt;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToTop(obj);
                }
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;

                for (int i = 0; i < mGpibRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mGpibRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mGpibRepository[i].Uuid == gpib.Uuid)
                    {
                        isExist = true;
                        mGpibRepository[i] = gpib;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToTop(obj);
                }
            }
        }

        /// <summary>
        /// Works like UpdateOrAddToTop, but falls back to AddToBottom, so for LAN a new entry lands
        /// before the last placeholder.
        /// </summary>
        public void UpdateOrAddToBottom(IInstInterface obj)
        {
            bool isExist = false;
            if (obj is UsbInterface)
            {
                UsbInterface usb = obj as UsbInterface;

                for (int i = 0; i < mUsbRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mUsbRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mUsbRepository[i].Uuid == usb.Uuid)
                    {
                        isExist = true;
                        mUsbRepository[i] = usb;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToBottom(obj);
                }
            }
            else if (obj is LanInterface)
            {
                LanInterface lan = obj as LanInterface;

                for (int i = 0; i < mLanRepository.Count; i++)
                {
                    if (!string.IsNullOrEmpty(mLanRepository[i].Uuid) && mLanRepository[i].Uuid == lan.Uuid)
                    {
                        isExist = true;
                        mLanRepository[i] = lan;
                        break;
                    }
                    else if (!mLanRepository[i].IsEmpty)
                    {
                        // Differs from the top variant: a Ready entry with the same Instrument and
                        // Serial counts as existing but is not replaced, so the incoming object is
                        // dropped. When the loaders feed saved entries through here, a live Ready
                        // entry for the same device keeps its current state.
                        if (mLanRepository[i].Ready && mLanRepository[i].Instrument == lan.Instrument && mLanRepository[i].Serial == lan.Serial)
                        {
                            isExist = true;
                            break;
                        }
                    }
                }

                if (!isExist)
                {
                    AddToBottom(obj);
                }
            }
            else if (obj is RsInterface)
            {
                RsInterface rs = obj as RsInterface;

                for (int i = 0; i < mRsRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mRsRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mRsRepository[i].Uuid == rs.Uuid)
                    {
                        isExist = true;
                        mRsRepository[i] = rs;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToBottom(obj);
                }
            }
            else if (obj is BtInterface)
            {
                BtInterface bt = obj as BtInterface;

                for (int i = 0; i < mBtRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mBtRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mBtRepository[i].Uuid == bt.Uuid)
                    {
                        isExist = true;
                        mBtRepository[i] = bt;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToBottom(obj);
                }
            }
            else if (obj is GpibInterface)
            {
                GpibInterface gpib = obj as GpibInterface;

                for (int i = 0; i < mGpibRepository.Count; i++)
                {
                    if (string.IsNullOrEmpty(mGpibRepository[i].Uuid))
                    {
                        continue;
                    }

                    if (mGpibRepository[i].Uuid == gpib.Uuid)
                    {
                        isExist = true;
                        mGpibRepository[i] = gpib;
                        break;
                    }
                }

                if (!isExist)
                {
                    AddToBottom(obj);
                }
            }
        }

        /// <summary>
        /// Looks up an entry of the given transport by Uuid using string.Equals and returns the
        /// first match in list order. It returns false with obj null when the list is null, empty
        /// or has no match. All is rejected with InvalidOperationException because one Uuid search
        /// must target one list.
        /// </summary>
        public bool Find(EInstInterface type, string uuid, out IInstInterface obj)
        {
            bool isSucess = false;
            obj = null;

            switch (type)
            {
                case EInstInterface.All:
                    throw new InvalidOperationException("All is not acceptable as Instrument Interface: InstInterfaceCollection.Delete . .");

                case EInstInterface.USB:
                    if (mUsbRepository == null || mUsbRepository.Count == 0)
                    {
                        return isSucess;
                    }

                    var usb = mUsbRepository.FirstOrDefault(o => o.Uuid.Equals(uuid));
                    if (usb == null)
                    {
                        return isSucess;
                    }

                    obj = usb;
                    isSucess = true;
                    break;

                case EInstInterface.RS232C:
                    if (mRsRepository == null || mRsRepository.Count == 0)
                    {
                        return isSucess;
                    }

                    var rs = mRsRepository.FirstOrDefault(o => o.Uuid.Equals(uuid));
                    if (rs == null)
                    {
                        return isSucess;
                    }

                    obj = rs;
                    isSucess = true;
                    break;

                case EInstInterface.LAN:
                    if (mLanRepository == null || mLanRepository.Count == 0)
                    {
                        return isSucess;
                    }

                    var lan = mLanRepository.FirstOrDefault(o => o.Uuid.Equals(uuid));
                    if (lan == null)
                    {
                        return isSucess;
                    }

                    obj = lan;
                    isSucess = true;
                    break;

                case EInstInterface.BLUETOOTH:
                    if (mBtRepository == null || mBtRepository.Count == 0)
                    {
                        return isSucess;
                    }

                    var bt = mBtRepository.FirstOrDefault(o => o.Uuid.Equals(uuid));
                    if (bt == null)
                    {
                        return isSucess;
                    }

                    obj = bt;
                    isSucess = true;
                    break;

                case EInstInterface.GPIB:
                    if (mGpibRepository == null || mGpibRepository.Count == 0)
                    {
                        return isSucess;
                    }

                    var gpib = mGpibRepository.FirstOrDefault(o => o.Uuid.Equals(uuid));
                    if (gpib == null)
                    {
                        return isSucess;
                    }

                    obj = gpib;
                    isSucess = true;
                    break;

            }

            isSucess = true;
            return isSucess;
        }



        /// <summary>
        /// Removes by position. It returns false when the list is null or empty, or when index is
        /// at or past Count. The LAN branch also refuses when Count is 1 or less, so the last
        /// remaining LAN entry cannot be removed this way. Example: a LAN list holding only a
        /// placeholder returns false.
        /// </summary>
        public bool Delete(EInstInterface type, int index)
        {
            bool isSucess = false;
            switch (type)
            {
                case EInstInterface.All:
                    throw new InvalidOperationException("All is not acceptable as Instrument Interface: InstInterfaceCollection.Delete . .");

                case EInstInterface.USB:
                    if (mUsbRepository == null || mUsbRepository.Count == 0 || index >= mUsbRepository.Count)
                    {
                        return isSucess;
                    }

                    mUsbRepository.RemoveAt(index);
                    isSucess = true;
                    break;

                case EInstInterface.RS232C:
                    if (mRsRepository == null || mRsRepository.Count == 0 || index >= mRsRepository.Count)
                    {
                        return isSucess;
                    }

                    mRsRepository.RemoveAt(index);
                    isSucess = true;
                    break;

                case EInstInterface.LAN:
                    if (mLanRepository == null || mLanRepository.Count <= 1 || index >= mLanRepository.Count)
                    {
                        return isSucess;
                    }

                    mLanRepository.RemoveAt(index);
                    isSucess = true;
                    break;

                case EInstInterface.BLUETOOTH:
                    if (mBtRepository == null || mBtRepository.Count == 0 || index >= mBtRepository.Count)
                    {
                        return isSucess;
                    }

                    mBtRepository.RemoveAt(index);
                    isSucess = true;
                    break;

                case EInstInterface.GPIB:
                    if (mGpibRepository == null || mGpibRepository.Count == 0 || index >= mGpibRepository.Count)
                    {
                        return isSucess;
                    }

                    mGpibRepository.RemoveAt(index);
                    isSucess = true;
                    break;

            }

            isSucess = true;
            return isSucess;
        }

        /// <summary>
        /// Finds the entry through Find and removes that object with List.Remove. In the LAN branch
        /// an entry whose IsEmpty is true is kept and false is returned. Apart from that case, the
        /// method returns true once the switch completes.
        /// </summary>
        public bool Delete(EInstInterface type, string uuid)
        {
            bool isSucess = false;
            switch (type)
            {
                case EInstInterface.All:
                    throw new InvalidOperationException("All is not acceptable as Instrument Interface: InstInterfaceCollection.Delete . .");

                case EInstInterface.USB:
                    IInstInterface targetUsb;
                    if (Find(EInstInterface.USB, uuid, out targetUsb))
                    {
                        UsbInterface usb = targetUsb as UsbInterface;
                        mUsbRepository.Remove(usb);
                        isSucess = true;
                    }
                    break;

                case EInstInterface.RS232C:
                    IInstInterface targetRs;
                    if (Find(EInstInterface.RS232C, uuid, out targetRs))
                    {
                        RsInterface rs = targetRs as RsInterface;
                        mRsRepository.Remove(rs);
                    }
                    break;

                case EInstInterface.LAN:
                    IInstInterface targetLan;
                    if (Find(EInstInterface.LAN, uuid, out targetLan))
                    {
                        LanInterface lan = targetLan as LanInterface;

                        if (lan == null || lan.IsEmpty)
                        {
                            return isSucess;
                        }

                        mLanRepository.Remove(lan);
                    }
                    break;

                case EInstInterface.BLUETOOTH:
                    IInstInterface targetBt;
                    if (Find(EInstInterface.BLUETOOTH, uuid, out targetBt))
                    {
                        BtInterface bt = targetBt as BtInterface;
                        mBtRepository.Remove(bt);
                    }
                    break;

                case EInstInterface.GPIB:
                    IInstInterface targetGpib;
                    if (Find(EInstInterface.GPIB, uuid, out targetGpib))
                    {
                        GpibInterface gpib = targetGpib as GpibInterface;
                        mGpibRepository.Remove(gpib);
                    }
                    break;
            }

            isSucess = true;
            return isSucess;
        }


        /// <summary>
        /// All empties every list. Each single transport empties only its own list, and any other
        /// value throws. Clear(LAN) also removes placeholders, whereas ClearLan keeps them.
        /// </summary>
        public void Clear(EInstInterface type)
        {
            switch (type)
            {
                case EInstInterface.All:
                    mUsbRepository.Clear();
                    mRsRepository.Clear();
                    mLanRepository.Clear();
                    mBtRepository.Clear();
                    mGpibRepository.Clear();
                    break;

                case EInstInterface.USB:
                    mUsbRepository.Clear();
                    break;

                case EInstInterface.RS232C:
                    mRsRepository.Clear();
                    break;

                case EInstInterface.LAN:
                    mLanRepository.Clear();
                    break;

                case EInstInterface.BLUETOOTH:
                    mBtRepository.Clear();
                    break;
                case EInstInterface.GPIB:
                    mGpibRepository.Clear();
                    break;

                default:
                    throw new InvalidOperationException("Instrument's interface is invalid: InstInterfaceCollection.Add .");
            }
        }

        /// <summary>
        /// Sets IsChecked on every LAN entry from a saved selection. An entry is checked only if it
        /// is not a placeholder, is Ready, and some item in checkedListLan has the same Ip and
        /// Serial; every other entry is unchecked. Example: a Ready entry whose Ip and Serial match
        /// a saved item is checked, and the same entry while not Ready is unchecked.
        /// </summary>
        public void ApplyCheckedLan(List<LanInterface> checkedListLan)
        {
            foreach (LanInterface lan in mLanRepository)
            {
                if (lan.IsEmpty)
                {
                    lan.IsChecked = false;
                }
                else if (!lan.Ready)
                {
                    lan.IsChecked = false;
                }
                else if(checkedListLan.Where(cl => cl.Ip == lan.Ip && cl.Serial == lan.Serial).Count() > 0)
                {
                    lan.IsChecked = true;
                }
                else
                {
                    lan.IsChecked = false;
                }
            }
        }
        /// <summary>
        /// Appends a fresh LanInterface only when IsEmptyExistLan finds no placeholder, so repeated
        /// calls add one at most.
        /// </summary>
        public void AddListLanEmpty()
        {
            if (!IsEmptyExistLan())
            {
                mLanRepository.Add(new LanInterface());
            }
        }

        /// <summary>
        /// Reorders the LAN list with stable sorts. Non-placeholder entries (IsEmpty false) come
        /// before placeholders, then entries with IsManualTcp false before manual ones, then Ip
        /// text order. Ip is compared as text, not numerically, so an address ending in ".10" sorts
        /// before one ending in ".9".
        /// </summary>
        public void SortListLan()
        {
            if (mLanRepository == null)
            {
                return;
            }

            if (mLanRepository.Count == 0)
            {
                return;
            }

            // The sorted copy is written back into the same list object, so holders of
            // LanRepository see the new order without a new reference.
            var newList = new List<LanInterface>(mLanRepository.OrderBy(l => l.IsEmpty).ThenBy(l => l.IsManualTcp).ThenBy(l => l.Ip));
            mLanRepository.Clear();
            mLanRepository.AddRange(newList);
        }

        /// <summary>
        /// Counts LAN entries that are not placeholders.
        /// </summary>
        public int CountListLan()
        {
            var count = 0;

            foreach (LanInterface lan in mLanRepository)
            {
                if (!lan.IsEmpty)
                {
                    count++;
                }
            }

            return count;
        }

        /// <summary>
        /// Counts LAN placeholders. AddListLanEmpty keeps this from going past one, but Add or the
        /// LanRepository setter can bring in more.
        /// </summary>
        public int CountListLanEmpty()
        {
            var count = 0;

            foreach (LanInterface lan in mLanRepository)
            {
                if (lan.IsEmpty)
                {
                    count++;
                }
            }

            return count;
        }

        /// <summary>
        /// Counts entries that a user could act on: not a placeholder, Ready and checked. Entries
        /// that are checked but not Ready are ignored.
        /// </summary>
        public int CountCheckedListLan()
        {
            var count = 0;
            foreach (LanInterface lan in mLanRepository)
            {
                if (!lan.IsEmpty && lan.Ready && lan.IsChecked)
                {
                    count++;
                }
            }

            return count;
        }

        /// <summary>
        /// Wraps Find for the LAN list. It returns true only when the match is a non-null
        /// LanInterface, and lan is null otherwise.
        /// </summary>
        public bool GetLan(string uuid, out LanInterface lan)
        {
            lan = null;
            IInstInterface iOut;
            if (this.Find(EInstInterface.LAN, uuid, out iOut))
            {
                 lan = iOut as LanInterface;
            }

            if (lan != null)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Matches on lan.Uuid against stored Uuids and skips stored entries without one. It
        /// replaces only the first match and adds nothing when no entry matches.
        /// </summary>
        public void UpdateLanByUuid(string uuid, LanInterface lan)
        {
            for (int i = 0; i < mLanRepository.Count; i++)
            {
                if (string.IsNullOrEmpty(mLanRepository[i].Uuid))
                {
                    continue;
                }

                if (mLanRepository[i].Uuid == lan.Uuid)
                {
                    mLanRepository[i] = lan;
                    break;
                }
            }
        }

        /// <summary>
        /// Compares each stored non-empty Mac with macAddress using case-sensitive string.Equals,
        /// so different letter case counts as a different address. It replaces only the first match
        /// and adds nothing when no entry matches.
        /// </summary>
        public void UpdateLanByMac(string macAddress, LanInterface lan)
        {
            for (int i = 0; i < mLanRepository.Count; i++)
            {
                if (string.IsNullOrEmpty(mLanRepository[i].Mac))
                {
                    continue;
                }

                if (mLanRepository[i].Mac.Equals(macAddress))
                {
                    mLanRepository[i] = lan;
                    break;
                }
            }
        }

        /// <summary>
        /// Keys LAN entries by Mac and skips entries without one. Distinct with MacAddressComparer
        /// keeps the first entry per Mac in list order, which stops ToDictionary from throwing on a
        /// repeated Mac.
        /// </summary>
        public Dictionary<string, LanInterface> GetMacLanDict()
        {
            return LanRepository
                .Where(l => !string.IsNullOrEmpty(l.Mac))
                .Distinct(new MacAddressComparer())
                .ToDictionary(l => l.Mac, l => l);
        }
        /// <summary>
        /// Treats two LAN entries as equal when their Mac strings are equal, whatever the other
        /// fields hold. Hashing calls Mac.GetHashCode, so it relies on the Where clause above
        /// having removed null Macs.
        /// </summary>
        class MacAddressComparer : IEqualityComparer<LanInterface>
        {
            public bool Equals(LanInterface l, LanInterface r)
            {
                if (l.Mac == r.Mac) return true;
                return false;
            }

            public int GetHashCode(LanInterface obj)
            {
                return obj.Mac.GetHashCode();
            }
        }

        /// <summary>
        /// Keys LAN entries by Uuid and skips entries without one. Uuids must be unique among those
        /// entries because ToDictionary throws ArgumentException on a repeated key.
        /// </summary>
        public Dictionary<string, LanInterface> GetUuidLanDict()
        {
            return LanRepository
                .Where(l => !string.IsNullOrEmpty(l.Uuid))
                .ToDictionary(l => l.Uuid, l => l);
        }

        /// <summary>
        /// Builds an IDN record per Mac for Ready entries that have both a Uuid and a Mac. Busy,
        /// Reserved and Comment are set to empty strings. A Mac shared by two such entries makes
        /// ToDictionary throw, and SaveLanMacIdn swallows that.
        /// </summary>
        public Dictionary<string, IDN> GetMacIdnLanDict()
        {
            return LanRepository
                .Where(l => !string.IsNullOrEmpty(l.Uuid) && !string.IsNullOrEmpty(l.Mac) && l.Ready)
                .ToDictionary(l => l.Mac, l => new IDN()
                {
                    Busy = string.Empty,
                    Mac = l.Mac,
                    IP = l.Ip,
                    Model = l.Instrument,
                    Serial = l.Serial,
                    Port = l.Port,
                    Version = l.Version,
                    Vendor = l.Vendor ,
                    Reserved = string.Empty,
                    Comment = string.Empty,
                });
        }

        /// <summary>
        /// Removes every LAN entry that is not a placeholder and keeps the placeholders. The loop
        /// runs from the end so a removal does not shift entries that are still to be visited.
        /// </summary>
        public void ClearLan()
        {
            if (mLanRepository.Count == 0)
            {
                return;
            }

            for (int i = mLanRepository.Count - 1; i >= 0; i--)
            {
                if (!mLanRepository[i].IsEmpty)
                {
                    mLanRepository.Remove(mLanRepository[i]);
                }
            }
        }

        /// <summary>
        /// Removes every LAN entry whose IsManualTcp is false, placeholder or not. It walks
        /// backwards for the same index reason as ClearLan.
        /// </summary>
        public void ClearScannedLan()
        {
            if (mLanRepository.Count == 0)
            {
                return;
            }

            for (int i = mLanRepository.Count - 1; i >= 0; i--)
            {
                if (!mLanRepository[i].IsManualTcp)
                {
                    mLanRepository.Remove(mLanRepository[i]);
                }
            }
        }
        /// <summary>
        /// Removes every LAN entry whose IsManualTcp is true and keeps scanned entries. It walks
        /// backwards so removals do not skip entries.
        /// </summary>
        public void ClearManualLan()
        {
            if (mLanRepository.Count == 0)
            {
                return;
            }

            for (int i = mLanRepository.Count - 1; i >= 0; i--)
            {
                if (mLanRepository[i].IsManualTcp)
                {
                    mLanRepository.Remove(mLanRepository[i]);
                }
            }
        }


        /// <summary>
        /// Sets the loading animation as ReadyObj on entries whose Uuid is in the list. Other
        /// entries are untouched, and nothing in this class sets ReadyObj back.
        /// </summary>
        public void SetConnectingImageLan(List<string> uuids)
        {
            for (int i= 0; i < mLanRepository.Count; i++)
            {
                if (uuids.Contains(mLanRepository[i].Uuid))
                {
                    mLanRepository[i].ReadyObj = Properties.Resources.gif_load;
                }
            }
        }

        /// <summary>
        /// Returns true as soon as any LAN entry is a placeholder, and false for an empty list.
        /// </summary>
        public bool IsEmptyExistLan()
        {
            var isEmptyExists = false;
            foreach (LanInterface lan in mLanRepository)
            {
                if (lan.IsEmpty)
                {
                    isEmptyExists = true;
                    break;
                }
            }

            return isEmptyExists;
        }

        #region "IF抽象化対応"

        /// <summary>
        /// Lanリポジトリからフィルター
        /// </summary>
        public List<LanInterface> FilterLanRepository(FunctionalityType functionType)
        {
            // Both indexers need entries for functionType and for LAN in the definitions. A
            // missing key makes them throw KeyNotFoundException, and this method does not guard
            // against that.
            var instrumentsByType = mFunctionInstrumentDefine.FunctionMap[functionType].InstrumentMap[EInstInterface.LAN];
            // The filter keeps entries with no Instrument, such as placeholders, as well as
            // entries whose model starts with one of the defined prefixes.
            var list = FilterLanRepositoryByInstrument(instrumentsByType);

            // For the two monitoring types, at most one entry may stay both checked and Ready, so
            // the list goes through SingleCheckedInstruments.
            if (functionType == FunctionalityType.InstantaneousMonitoring || functionType == FunctionalityType.LongTimeMonitoring)
            {
                return SingleCheckedInstruments(list);
            }
            else
            {
                return list;
            }
        }

        
        /// <summary>
        /// Changes IsChecked on the same objects held in mLanRepository, since the filtered list
        /// holds references. When two or more entries are checked and Ready, the first of them in
        /// list order stays checked and every other entry is unchecked. Example: A checked and
        /// Ready, B checked and Ready, C checked but not Ready gives A checked and B and C
        /// unchecked. With zero or one checked Ready entry nothing changes, so C would stay
        /// checked.
        /// </summary>
        private List<LanInterface> SingleCheckedInstruments(List<LanInterface> listLan)
        {
            if (listLan == null || listLan.Count == 0 || listLan.Where(l => l.IsChecked && l.Ready).Count() <= 1)
            {
                return listLan;
            }

            var firstSelected = listLan.FirstOrDefault(l => l.IsChecked && l.Ready);
            // A first selection without a Uuid cannot be told apart by Uuid, so the list is
            // returned unchanged.
            if (firstSelected == null || string.IsNullOrEmpty(firstSelected.Uuid))
            {
                return listLan;
            }

            foreach (LanInterface lan in listLan)
            {

                if (lan.Uuid == firstSelected.Uuid)
                {
                    lan.IsChecked = true;
                }
                else
                {
                    lan.IsChecked = false;
                }

            }
            return listLan;
        }
        #region Lan pord

        /// <summary>
        /// Serializes only the PortNumber items to JSON in the manual-port setting. When no such
        /// item exists, the previous setting value is left as it is, whereas
        /// SaveLanManualPortRepositorySetting clears it. Assigning a setting changes only its
        /// in-memory value; it reaches storage when Settings.Default.Save runs. Failures are only
        /// written to the console.
        /// </summary>
        public void SaveLanManualInstrumentPortItemRepository()
        {
            try
            {
                if (mLanInstrumentPortRepository == null || mLanInstrumentPortRepository.Count == 0)
                {
                    return;
                }

                var list = mLanInstrumentPortRepository.Where(l => l.PortItemType == PortItemType.PortNumber).ToList();
                if (list == null || list.Count == 0)
                {
                    return;
                }


                string portRepositoryString = Serializer.JsonSerializer.Serialize(list);
                Properties.Settings.Default.InstrumentPortItemManualRepository = portRepositoryString;
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }

        /// <summary>
        /// Loads the default port items from settings and then appends the saved manual items, if
        /// any. If the default list is missing or empty, or any step throws, the catch block
        /// rebuilds the defaults from ELanInstrumentPort. In that case saved manual items are not
        /// added.
        /// </summary>
        public void GetLanInstrumentPortItemRepository()
        {
            try
            {
                mLanInstrumentPortRepository = Serializer.JsonSerializer.Deserialize<List<InstrumentPortItem>>(Properties.Settings.Default.InstrumentPortItemDefaultRepository);
                if (mLanInstrumentPortRepository == null || mLanInstrumentPortRepository.Count == 0)
                {
                    // Sends an empty or unreadable default list into the same fallback path that
                    // exceptions use.
                    throw new InvalidProgramException();
                }

                // A blank manual setting means no user ports, so the defaults alone form the list.
                if (string.IsNullOrWhiteSpace(Properties.Settings.Default.InstrumentPortItemManualRepository))
                {
                    return;
                }

                var manualPortList = Serializer.JsonSerializer.Deserialize<List<InstrumentPortItem>>(Properties.Settings.Default.InstrumentPortItemManualRepository);
                if (manualPortList != null && manualPortList.Count > 0)
                {
                    mLanInstrumentPortRepository.AddRange(manualPortList);
                }
            }
            catch
            {

                // Each enum name becomes an item. The names "_Manual", "_Auto" and "_" map to the
                // Manual, Auto and Empty item types, and any other name becomes a Nomal item with
                // every underscore removed. For example, a name "_A_B" would become the text "AB".
                // These items all pass true as the second argument, where AddLanManualPort passes
                // false.
                mLanInstrumentPortRepository = new List<InstrumentPortItem>();
                var names = new List<string>();
                names.AddRange(Enum.GetNames(typeof(ELanInstrumentPort)));
                mLanInstrumentPortRepository.AddRange(names.Select(l => l.Equals("_Manual") ?
                         new InstrumentPortItem("Manual", true, PortItemType.Manual) : l.Equals("_Auto") ?
                         new InstrumentPortItem("Auto", true, PortItemType.Auto)
                         : l.Equals("_") ? new InstrumentPortItem(string.Empty, true, PortItemType.Empty)
                         : new InstrumentPortItem(l.Replace("_", ""), true, PortItemType.Nomal)).ToList());

                // Prints the rebuilt list as JSON to the console for diagnostics; nothing else
                // reads this output.
                Console.WriteLine(Serializer.JsonSerializer.Serialize(mLanInstrumentPortRepository));
            }
        }

        /// <summary>
        /// Accepts any text that int.TryParse reads as zero or more. It rejects the port when the
        /// repository has no items or when a non-default item already holds the same text. The
        /// duplicate check compares the raw text, so "080" and "80" count as different entries. On
        /// success a PortNumber item is appended.
        /// </summary>
        public bool AddLanManualPort(string port)
        {
            int portNumber;
            if (string.IsNullOrEmpty(port) || !int.TryParse(port, out portNumber) || portNumber < 0)
            {
                return false;
            }

            if (mLanInstrumentPortRepository == null || mLanInstrumentPortRepository.Count == 0 || mLanInstrumentPortRepository.Where(l => !l.IsDefaultPort && l.InstrumentPortValue.Equals(port)).Count() > 0)
            {
                return false;
            }

            mLanInstrumentPortRepository.Add(new InstrumentPortItem(port, false, PortItemType.PortNumber));
            return true;
        }

        /// <summary>
        /// Drops PortNumber items whose value no LAN entry uses as its InstrumentPort, and always
        /// keeps the other item types. Example: with PortNumber items "5000" and "6000" and one LAN
        /// entry using "5000", only "6000" is removed. The list of ports in use is rebuilt for each
        /// candidate item.
        /// </summary>
        public void ClearAllUnusedLanManualPort()
        {
            mLanInstrumentPortRepository.RemoveAll(l =>
            {
                if (l.PortItemType != PortItemType.PortNumber)
                {
                    return false;
                }

                var ports = LanRepository.Select(m => m.InstrumentPort).ToList();
                if (ports.Contains(l.InstrumentPortValue))
                {
                    return false;
                }

                return true;
            });
        }
        #endregion ラン ポート
        #endregion "IF抽象化対応"

        #region  機器ファームウェイバージョン
        /// <summary>
        /// Runs IsLanFtpAvailable over every LAN entry and collects the Uuid of each one that
        /// passes. The result is true when at least one passes, and uuids is an empty list
        /// otherwise.
        /// </summary>
        public bool IsExistLanFtpAvailable(out List<string> uuids)
        {
            var isExists = false;
            uuids = new List<string>();
            foreach (LanInterface lan in this.LanRepository)
            {
                string uuid;
                if (this.IsLanFtpAvailable(lan, out uuid))
                {
                    isExists = true;
                    uuids.Add(uuid);
                }
            }

            return isExists;
        }

        /// <summary>
        /// An entry qualifies only when it is not a placeholder, is Ready, supports remote control
        /// and has a model. It also needs a RemoteControl version rule whose model prefix starts
        /// lan.Instrument and whose minimum version lan.Version exceeds through IsGreaterThan. On
        /// success uuid holds the entry's Uuid.
        /// </summary>
        public bool IsLanRemoteControlAvailable(LanInterface lan, out string uuid)
        {
            var isExist = false;
            uuid = string.Empty;
            if (lan.IsEmpty || !lan.Ready || !lan.IsRemoteControlSupported || string.IsNullOrWhiteSpace(lan.Instrument))
            {
                return isExist;
            }

            // Stops early when any level of the version definition is missing, so the indexers
            // below cannot hit a missing key.
            if (FunctionCompatibleVersionDefine == null || FunctionCompatibleVersionDefine.FunctionMap == null || !FunctionCompatibleVersionDefine.FunctionMap.ContainsKey(FunctionalityType.RemoteControl) || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.RemoteControl].InstrumentCompatibleVersionMap == null || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.RemoteControl].InstrumentCompatibleVersionMap.Count == 0)
            {
                return isExist;
            }
            // Prefixes are tried in dictionary order. If one prefix matches but its version test
            // fails, later prefixes are still tried. Example: with prefixes "AB" and "ABC" and the
            // model "ABCD", a failed "AB" check still lets "ABC" decide.
            foreach (var instrumentStart in FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.RemoteControl].InstrumentCompatibleVersionMap.Keys.ToList())
            {
                if (lan.Instrument.StartsWith(instrumentStart)
                    && new FunctionCompatibleVersionDefine.InstrumentCompatibleVersionVersionMap.CompatibleVersion(lan.Version).IsGreaterThan(FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.RemoteControl].InstrumentCompatibleVersionMap[instrumentStart]))
                {
                    uuid = lan.Uuid;
                    isExist= true;
                    break;
                }
            }
            return isExist;
        }

        /// <summary>
        /// Returns the version text of the first prefix, in dictionary order, that starts model, or
        /// an empty string when no rule applies. Unlike the availability checks, it does not
        /// compare versions.
        /// </summary>
        public string GetCompatibleVersion(FunctionalityType functionType, string model)
        {
            var compatibleVersion = string.Empty;
            if (FunctionCompatibleVersionDefine == null || FunctionCompatibleVersionDefine.FunctionMap == null || !FunctionCompatibleVersionDefine.FunctionMap.ContainsKey(functionType) || FunctionCompatibleVersionDefine.FunctionMap[functionType].InstrumentCompatibleVersionMap == null || FunctionCompatibleVersionDefine.FunctionMap[functionType].InstrumentCompatibleVersionMap.Count == 0)
            {
                return compatibleVersion;
            }

            foreach (var instrumentStart in FunctionCompatibleVersionDefine.FunctionMap[functionType].InstrumentCompatibleVersionMap.Keys.ToList())
            {
                if (model.StartsWith(instrumentStart))
                {
                    compatibleVersion= FunctionCompatibleVersionDefine.FunctionMap[functionType].InstrumentCompatibleVersionMap[instrumentStart].GetBrilavelVersionStr();
                    break;
                }
            }

            return compatibleVersion;
        }
        /// <summary>
        /// Same as IsLanRemoteControlAvailable, but it requires FTP file support and reads the
        /// FileReader version rules.
        /// </summary>
        public bool IsLanFtpAvailable(LanInterface lan, out string uuid)
        {
            var isExist = false;
            uuid = string.Empty;
            if (lan.IsEmpty || !lan.Ready || !lan.IsFtpFileSupported || string.IsNullOrWhiteSpace(lan.Instrument))
            {
                return isExist;
            }

            if (FunctionCompatibleVersionDefine == null || FunctionCompatibleVersionDefine.FunctionMap == null || !FunctionCompatibleVersionDefine.FunctionMap.ContainsKey(FunctionalityType.FileReader) || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.FileReader].InstrumentCompatibleVersionMap == null || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.FileReader].InstrumentCompatibleVersionMap.Count == 0)
            {
                return isExist;
            }
            foreach (var instrumentStart in FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.FileReader].InstrumentCompatibleVersionMap.Keys.ToList())
            {
                if (lan.Instrument.StartsWith(instrumentStart)
                    && new FunctionCompatibleVersionDefine.InstrumentCompatibleVersionVersionMap.CompatibleVersion(lan.Version).IsGreaterThan(FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.FileReader].InstrumentCompatibleVersionMap[instrumentStart]))
                {
                    uuid = lan.Uuid;
                    isExist = true;
                    break;
                }
            }
            return isExist;
        }

        /// <summary>
        /// Reads the Measurement version rules. It has no support-flag check: a Ready,
        /// non-placeholder entry with a model needs only a matching prefix and a newer version.
        /// </summary>
        public bool IsLanLoggingAvailable(LanInterface lan, out string uuid)
        {
            var isExist = false;
            uuid = string.Empty;
            if (lan.IsEmpty || !lan.Ready || string.IsNullOrWhiteSpace(lan.Instrument))
            {
                return isExist;
            }

            if (FunctionCompatibleVersionDefine == null || FunctionCompatibleVersionDefine.FunctionMap == null || !FunctionCompatibleVersionDefine.FunctionMap.ContainsKey(FunctionalityType.Measurement) || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Measurement].InstrumentCompatibleVersionMap == null || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Measurement].InstrumentCompatibleVersionMap.Count == 0)
            {
                return isExist;
            }
            foreach (var instrumentStart in FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Measurement].InstrumentCompatibleVersionMap.Keys.ToList())
            {
                if (lan.Instrument.StartsWith(instrumentStart)
                    && new FunctionCompatibleVersionDefine.InstrumentCompatibleVersionVersionMap.CompatibleVersion(lan.Version).IsGreaterThan(FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Measurement].InstrumentCompatibleVersionMap[instrumentStart]))
                {
                    uuid = lan.Uuid;
                    isExist = true;
                    break;
                }
            }
            return isExist;
        }

        /// <summary>
        /// Reads the Dashboard version rules. Like the logging check, it has no support flag, only
        /// the state, model, prefix and version tests.
        /// </summary>
        public bool IsLanDashboardAvailable(LanInterface lan, out string uuid)
        {
            var isExist = false;
            uuid = string.Empty;
            if (lan.IsEmpty || !lan.Ready || string.IsNullOrWhiteSpace(lan.Instrument))
            {
                return isExist;
            }

            if (FunctionCompatibleVersionDefine == null || FunctionCompatibleVersionDefine.FunctionMap == null || !FunctionCompatibleVersionDefine.FunctionMap.ContainsKey(FunctionalityType.Dashboard) || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Dashboard].InstrumentCompatibleVersionMap == null || FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Dashboard].InstrumentCompatibleVersionMap.Count == 0)
            {
                return isExist;
            }

            foreach (var instrumentStart in FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Dashboard].InstrumentCompatibleVersionMap.Keys.ToList())
            {
                if (lan.Instrument.StartsWith(instrumentStart)
                    && new FunctionCompatibleVersionDefine.InstrumentCompatibleVersionVersionMap.CompatibleVersion(lan.Version).IsGreaterThan(FunctionCompatibleVersionDefine.FunctionMap[FunctionalityType.Dashboard].InstrumentCompatibleVersionMap[instrumentStart]))
                {
                    uuid = lan.Uuid;
                    isExist = true;
                    break;
                }
            }
            return isExist;
        }

        /// <summary>
        /// Returns true once any usable LAN entry has FTP support and FTP switched on. It does not
        /// consult the version rules that IsLanFtpAvailable applies.
        /// </summary>
        public bool IsLanAnyFtpEnabled()
        {
            var isExist = false;
            foreach (var lan in LanRepository)
            {
                if (!lan.IsEmpty && lan.Ready && lan.IsFtpFileSupported && lan.IsFtpFileOn)
                {
                    isExist = true;
                    break;
                }
            }
            return isExist;
        }

        /// <summary>
        /// Uses the same test as IsLanAnyFtpEnabled and also requires a Uuid, since Uuids are what
        /// it returns.
        /// </summary>
        public List<string> GetLanFtpOnUuids()
        {
            var uuids = new List<string>();
            foreach (var lan in LanRepository)
            {
                if (!lan.IsEmpty && lan.Ready && lan.IsFtpFileSupported && !string.IsNullOrEmpty(lan.Uuid) && lan.IsFtpFileOn)
                {
                    uuids.Add(lan.Uuid);
                }
            }
            return uuids;
        }

        /// <summary>
        /// Without the flag, it selects every entry with a non-blank Ip, Instrument and
        /// InstrumentId. With the flag, it selects entries whose ReadyState is ConnectSuccessful
        /// and that are checked. Each selected entry becomes a dictionary with company, model,
        /// serial, version, a ConnectionLan, and a nested configuration holding ReadyState.
        /// </summary>
        public List<Dictionary<string, object>> GetLanProductInfo(bool isConnectedAndChecked = false)
        {
            var list = new List<Dictionary<string, object>>();
            List<LanInterface> lans = LanRepository;
            if (lans == null)
            {
                return list;
            }

            if (lans.Count == 0)
            {
                return list;
            }

            var selectedLans = new List<LanInterface>();
            if (!isConnectedAndChecked)
            {
                selectedLans = lans.Where(l => !string.IsNullOrWhiteSpace(l.Ip) && !string.IsNullOrWhiteSpace(l.Instrument) && !string.IsNullOrWhiteSpace(l.InstrumentId)).ToList();
            }
            else
            {
                selectedLans = lans.Where(l => l.ReadyState == ELanReadyState.ConnectSuccessful && l.IsChecked).ToList();
                if (selectedLans.Count == 0)
                {
                    // Shows a message box from this data method when nothing qualifies in the
                    // connected-and-checked mode, then returns an empty list. Callers run on a UI
                    // thread for this path.
                    MessageHelper.ShowMsgInformation_Ok(Resources.Msg_Info_InstrumentsNotSelected);
                    return list;
                }
            }

            if (selectedLans.Count == 0)
            {
                return list;
            }

            list = selectedLans.Select(l => {
                return new Dictionary<string, object>() {
                    { "company", l.Vendor },
                    { "model", l.Instrument },
                    { "serial", l.Serial },
                    { "version", l.Version },
                    { "connection", new ConnectionLan(l.Ip, l.Port, l.Uuid, l.Mac, l.Instrument, false) },
                    {
                        "commonConfiguration",  new Dictionary<string, object>() {
                            {
                                "ReadyState",
                                l.ReadyState
                            }
                        }
                    }
                };
            }).ToList();

            return list;
        }

        /// <summary>
        /// Merges the device-name-to-icon maps of all define plugins and skips null icons. When two
        /// plugins give an icon for the same name, the later one in iteration order wins. It
        /// returns an empty map when the plugin manager is null.
        /// </summary>
        public Dictionary<string, Icon> GetMapModelDeviceIcon()
        {
            var dict = new Dictionary<string, Icon>();
            if (Controller.Model.PluginManager != null)
            {
                foreach (var plugin in Controller.Model.PluginManager.mPdefinePlugins)
                {
                    foreach (var kvp in plugin.Value.MapDeviceNameIcon)
                    {
                        if (kvp.Value != null)
                        {
                            dict[kvp.Key] = kvp.Value;
                        }
                    }
                }
            }

            return dict;
        }

        /// <summary>
        /// Turns the import-plugin data around into device name to the names of plugins that
        /// support it for interfaceType. Example: plugin P lists D1 and D2 and plugin Q lists D2,
        /// giving D1 mapped to [P] and D2 mapped to [P, Q]. Empty device names are skipped, and a
        /// plugin that lists the same device twice appears twice.
        /// </summary>
        public Dictionary<string, List<string>> GetMapModelImportPlugins(EPluginInterface interfaceType)
        {
            var dict = new Dictionary<string, List<string>>();
            foreach (var plugin in GetPluginInterfaceImport(interfaceType))
            {
                foreach (var plist in plugin.Value)
                {
                    foreach (var device in plist.SupportDevicve)
                    {
                        if (!string.IsNullOrEmpty(device))
                        {
                            if (!dict.ContainsKey(device))
                            {
                                dict[device] = new List<string>();
                            }
                            dict[device].Add(plugin.Key);
                        }
                    }
                }
            }

            return dict;
        }

        /// <summary>
        /// Maps each import plugin's metadata Name to its interface info list for interfaceType and
        /// skips plugins without that interface. Two plugins with the same Name make Dictionary.Add
        /// throw ArgumentException.
        /// </summary>
        public Dictionary<string, List<PluginContract.InterfaceInfoBase>> GetPluginInterfaceImport(EPluginInterface interfaceType)
        {
            var dict = new Dictionary<string, List<PluginContract.InterfaceInfoBase>>();
            foreach (var plugin in Controller.Model.PluginManager.mPimportPlugins)
            {
                if (plugin.Value.InterfaceDevice != null && plugin.Value.InterfaceDevice.Count != 0 && plugin.Value.InterfaceDevice.ContainsKey(interfaceType))
                {
                    dict.Add(plugin.Metadata.Name, plugin.Value.InterfaceDevice[interfaceType]);
                }

            }

            return dict;
        }

        /// <summary>
        /// Saves every non-default port item, not only PortNumber items, as JSON in the manual-port
        /// setting. With none left, the setting becomes an empty string, so the next
        /// GetLanInstrumentPortItemRepository loads the defaults only. An empty serializer result
        /// leaves the setting unchanged, and errors go to the console.
        /// </summary>
        public void SaveLanManualPortRepositorySetting()
        {
            try
            {
                if (mLanInstrumentPortRepository == null || mLanInstrumentPortRepository.Count == 0)
                {
                    return;
                }

                var list = mLanInstrumentPortRepository.Where(r => !r.IsDefaultPort).ToList();
                if (list == null || list.Count == 0)
                {
                    Properties.Settings.Default.InstrumentPortItemManualRepository = string.Empty;
                    return;
                }

                var portRepositoryString = Serializer.JsonSerializer.Serialize(list);
                if(string.IsNullOrEmpty(portRepositoryString))
                {
                    return;
                }

                Properties.Settings.Default.InstrumentPortItemManualRepository = portRepositoryString;
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
            }
        }
        #endregion

        /// <summary>
        /// 設定保存/付加インスタンスファイルを検索し、存在すれば読込み  
        /// </summary>
        public void LoadLanInstruments()
        {
            // Reads saved LAN entries from the shared application data folder and merges each into
            // the list through UpdateOrAddToBottom. A missing file, empty text, or a null or empty
            // list ends the method quietly. Any exception is swallowed, so entries merged before
            // the failure stay in the list.
            try
            {
                List<LanInterface> preferences = new List<LanInterface>();
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "lan_instruments.json");
                if (!File.Exists(filePath))
                {
                    return;
                }
                using (var sr = new StreamReader(filePath, System.Text.Encoding.UTF8))
                {
                    json = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(json))
                {
                    return;
                }

                using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(json)))
                {
                    // Built once per load so every entry reuses it. This requires Controller to be
                    // set.
                    var iconMap = GetMapModelDeviceIcon();
                    var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                    preferences = serializer.ReadObject(ms) as List<LanInterface>;
                    if (preferences == null)
                    {
                        return;
                    }

                    if (preferences.Count == 0)
                    {
                        return;
                    }

                    foreach (LanInterface lan in preferences)
                    {
                        LanInterface tobeConfirmedInstrument = lan;
                        // The icon is the first map entry, in dictionary order, whose key starts
                        // the model name. The Count test runs first so that First cannot throw. An
                        // entry with no match gets an empty candidate list and the Unknown
                        // resource icon below.
                        tobeConfirmedInstrument.IconCandidateList = iconMap.Count(mi => lan.Instrument.StartsWith(mi.Key)) > 0 ? new List<Icon>() { iconMap.First(mi => lan.Instrument.StartsWith(mi.Key)).Value } : new List<Icon>();
                        lan.IconObj = lan.IconCandidateList.Count > 0 ? lan.IconCandidateList[0] : MonitoringLibrary.Properties.Resources.Unknown;
                        // Merging through UpdateOrAddToBottom replaces entries that share a Uuid
                        // and leaves live Ready entries for the same model and serial untouched.
                        UpdateOrAddToBottom(lan);
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// 設定保存/付加インスタンスファイルを検索し、存在すれば読込み  
        /// </summary>
        public void LoadManualLanInstruments()
        {
            // Same flow as LoadLanInstruments, but it reads the file that SaveManualLanInstruments
            // writes, which holds only manual TCP entries.
            try
            {
                List<LanInterface> preferences = new List<LanInterface>();
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "manual_lan_instruments.json");
                if (!System.IO.File.Exists(filePath))
                {
                    return;
                }
                using (var sr = new StreamReader(filePath, System.Text.Encoding.UTF8))
                {
                    json = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(json))
                {
                    return;
                }

                using (var ms = new System.IO.MemoryStream(Encoding.UTF8.GetBytes(json)))
                {
                    var iconMap = GetMapModelDeviceIcon();
                    var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                    preferences = serializer.ReadObject(ms) as List<LanInterface>;
                    if (preferences == null)
                    {
                        return;
                    }

                    if (preferences.Count == 0)
                    {
                        return;
                    }

                    foreach (LanInterface manualLan in preferences)
                    {
                        LanInterface tobeConfirmedInstrument = manualLan;
                        tobeConfirmedInstrument.IconCandidateList = iconMap.Count(mi => manualLan.Instrument.StartsWith(mi.Key)) > 0 ? new List<Icon>() { iconMap.First(mi => manualLan.Instrument.StartsWith(mi.Key)).Value } : new List<Icon>();
                        manualLan.IconObj = manualLan.IconCandidateList.Count > 0 ? manualLan.IconCandidateList[0] : MonitoringLibrary.Properties.Resources.Unknown;
                        UpdateOrAddToBottom(manualLan);
                    }
                }
            }
            catch
            {
            }
        }


        /// <summary>
        /// 設定保存/付加インスタンスファイルを検索し、存在すれば読込み  
        /// </summary>
        public void LoadManualLanInstrumentsForImport()
        {
            // Same flow, reading the import copy of the manual entries. Placeholders and entries
            // with a blank model are skipped before the icon lookup.
            try
            {
                List<LanInterface> preferences = new List<LanInterface>();
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "manual_lan_instruments_for_import.json");
                if (!System.IO.File.Exists(filePath))
                {
                    return;
                }
                using (var sr = new StreamReader(filePath, System.Text.Encoding.UTF8))
                {
                    json = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(json))
                {
                    return;
                }

                using (var ms = new System.IO.MemoryStream(Encoding.UTF8.GetBytes(json)))
                {
                    var iconMap = GetMapModelDeviceIcon();
                    var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                    preferences = serializer.ReadObject(ms) as List<LanInterface>;
                    if (preferences == null)
                    {
                        return;
                    }

                    if (preferences.Count == 0)
                    {
                        return;
                    }

                    foreach (LanInterface manualLan in preferences)
                    {

                        if (manualLan.IsEmpty || !IsValidInstrument(manualLan.Instrument, EDeviceSelectionType.Import))
                        {
                            continue;
                        }

                        LanInterface tobeConfirmedInstrument = manualLan;
                        tobeConfirmedInstrument.IconCandidateList = iconMap.Count(mi => manualLan.Instrument.StartsWith(mi.Key)) > 0 ? new List<Icon>() { iconMap.First(mi => manualLan.Instrument.StartsWith(mi.Key)).Value } : new List<Icon>();
                        manualLan.IconObj = manualLan.IconCandidateList.Count > 0 ? manualLan.IconCandidateList[0] : MonitoringLibrary.Properties.Resources.Unknown;
                        UpdateOrAddToBottom(manualLan);
                    }
                }
            }
            catch
            {
            }
        }


        /// <summary>
        /// Restores check marks only. It adds no entries and matches the saved items to existing
        /// entries by Ip and Serial, so it must run after the LAN entries are loaded or scanned. It
        /// reads the per-user data folder, and a saved empty list unchecks every entry.
        /// </summary>
        public void LoadCheckedInstruments()
        {
            try
            {
                List<LanInterface> preferences = new List<LanInterface>();
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.UserAppDataPath, "checked_lan_instruments.json");
                if (!System.IO.File.Exists(filePath))
                {
                    return;
                }
                using (var sr = new StreamReader(filePath, System.Text.Encoding.UTF8))
                {
                    json = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(json))
                {
                    return;
                }

                using (var ms = new System.IO.MemoryStream(Encoding.UTF8.GetBytes(json)))
                {
                    var iconMap = GetMapModelDeviceIcon();
                    var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                    preferences = serializer.ReadObject(ms) as List<LanInterface>;
                    if (preferences == null)
                    {
                        return;
                    }

                    ApplyCheckedLan(preferences);
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Lan マップ保存
        /// </summary>
        public void SaveLanMacIdn()
        {
            // Passes the Mac-to-IDN map to LanScanBase and ignores any failure, including a
            // duplicate Mac key raised while the map is built.
            try
            {
                LanScanBase.SaveMapMacIdn(GetMacIdnLanDict());
            }
            catch
            {
            }
        }

        /// <summary>
        /// Writes every non-placeholder LAN entry to the shared file that LoadLanInstruments reads
        /// and overwrites the previous content. An empty selection still serializes to an empty
        /// JSON array, so the file is rewritten and the next load stops at its count check.
        /// StreamWriter writes UTF-8, which matches the reader.
        /// </summary>
        public void SaveLanInstruments()
        {
            try
            {
                var insts = LanRepository.Where(lan => !lan.IsEmpty).ToList();

                var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "lan_instruments.json");

                using (var ms = new System.IO.MemoryStream())
                {
                    serializer.WriteObject(ms, insts);
                    json = System.Text.Encoding.UTF8.GetString(ms.ToArray());
                }
                if (!string.IsNullOrEmpty(json))
                {
                    using (var sw = new StreamWriter(filePath, false))
                    {
                        sw.Write(json);
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Writes only non-placeholder manual TCP entries to the file that LoadManualLanInstruments
        /// reads. Errors are ignored, and the old file then stays as it was.
        /// </summary>
        public void SaveManualLanInstruments()
        {
            try
            {
                var insts = LanRepository.Where(lan => lan.IsManualTcp&&!lan.IsEmpty).ToList();

                var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "manual_lan_instruments.json");

                using (var ms = new System.IO.MemoryStream())
                {
                    serializer.WriteObject(ms, insts);
                    json = System.Text.Encoding.UTF8.GetString(ms.ToArray());
                }
                if (!string.IsNullOrEmpty(json))
                {
                    using (var sw = new StreamWriter(filePath, false))
                    {
                        sw.Write(json);
                    }
                }
            }
            catch
            {
            }
        }


        /// <summary>
        /// Writes the same manual selection to a separate file, which
        /// LoadManualLanInstrumentsForImport reads with its extra model filter.
        /// </summary>
        public void SaveManualLanInstrumentsForImport()
        {
            try
            {
                var insts = LanRepository.Where(lan => lan.IsManualTcp && !lan.IsEmpty).ToList();

                var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.CommonAppDataPath, "manual_lan_instruments_for_import.json");

                using (var ms = new System.IO.MemoryStream())
                {
                    serializer.WriteObject(ms, insts);
                    json = System.Text.Encoding.UTF8.GetString(ms.ToArray());
                }
                if (!string.IsNullOrEmpty(json))
                {
                    using (var sw = new StreamWriter(filePath, false))
                    {
                        sw.Write(json);
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Stores the Ready, checked, non-placeholder entries in the per-user folder.
        /// LoadCheckedInstruments later matches them back by Ip and Serial, not by Uuid.
        /// </summary>
        public void SaveCheckedInstruments()
        {
            try
            {
                var insts = LanRepository.Where(lan => lan.Ready && !lan.IsEmpty && lan.IsChecked).ToList();

                var serializer = new DataContractJsonSerializer(typeof(List<LanInterface>));
                string json = "";
                string filePath = System.IO.Path.Combine(GennectSettings.UserAppDataPath, "checked_lan_instruments.json");

                using (var ms = new System.IO.MemoryStream())
                {
                    serializer.WriteObject(ms, insts);
                    json = System.Text.Encoding.UTF8.GetString(ms.ToArray());
                }
                if (!string.IsNullOrEmpty(json))
                {
                    using (var sw = new StreamWriter(filePath, false))
                    {
                        sw.Write(json);
                    }
                }
            }
            catch
            {
            }
        }






        /// <summary>
        /// Scans the whole list and keeps overwriting the index, so the result is the position of
        /// the last placeholder, or -1 when there is none.
        /// </summary>
        private int GetLastEmptyIndexLan()
        {
            int emptyIndex = -1;
            for (int i = 0; i < mLanRepository.Count; i++)
            {
                if (mLanRepository[i].IsEmpty)
                {
                    emptyIndex = i;
                }
            }

            return emptyIndex;
        }

      

        /// <summary>
        /// Returns true when target begins with any of the references and false for an empty list.
        /// It uses String.StartsWith(string), which compares by the current culture.
        /// </summary>
        private bool StartsWith(string target, List<string> references)
        {
            bool isStartWith = false;
            foreach (var reference in references)
            {
                if (target.StartsWith(reference))
                {
                    isStartWith = true;
                    break;
                }
            }

            return isStartWith;
        }

        private void GetFunctionCompatibleVersionDefine()
        {

            mFunctionCompatibleVersionDefine = FunctionCompatibleVersionDefine.GetDefine();
        }

        private void GetFunctionInstrumentDefine()
        {
            mFunctionInstrumentDefine = FunctionInstrumentDefine.GetDefine();
        }

        /// <summary>
        /// Keeps entries without an Instrument, such as placeholders, together with prefix matches.
        /// The USB version below does the opposite and drops entries without an Instrument.
        /// </summary>
        private List<LanInterface> FilterLanRepositoryByInstrument(List<string> filter)
        {
            return mLanRepository.Where(l => string.IsNullOrEmpty(l.Instrument) || StartsWith(l.Instrument, filter)).ToList();
        }

        private List<UsbInterface> FilterUsbRepositoryByInstrument(List<string> filter)
        {
            return mUsbRepository.Where(l => !string.IsNullOrEmpty(l.Instrument) && StartsWith(l.Instrument, filter)).ToList();
        }

        
        /// <summary>
        /// Decides per selection type whether a model qualifies, and a blank model never does.
        /// Three types test whether the model contains any of a fixed set of substrings, so extra
        /// text around the substring still matches. Import accepts any non-blank model, and any
        /// other type is rejected. In this class it is called only with Import.
        /// </summary>
        private bool IsValidInstrument(string model, EDeviceSelectionType deviceSelectionType)
        {
            if (deviceSelectionType == EDeviceSelectionType.DeviceOperation)
            {
                if (string.IsNullOrWhiteSpace(model))
                {
                    return false;
                }
                if (model.Contains("PQ3100"))
                {
                    return true;
                }
                if (model.Contains("3554"))
                {
                    return true;
                }
                if (model.Contains("BT3554"))
                {
                    return true;
                }
                if (model.Contains("BIT"))
                {
                    return true;
                }

                return false;
            }
            else if (deviceSelectionType == EDeviceSelectionType.Maintenance)
            {
                if (string.IsNullOrWhiteSpace(model))
                {
                    return false;
                }
                if (model.Contains("3554"))
                {
                    return true;
                }
                if (model.Contains("BT3554"))
                {
                    return true;
                }
                if (model.Contains("BIT"))
                {
                    return true;
                }

                return false;
            }
            else if (deviceSelectionType == EDeviceSelectionType.MeasurementLogging)
            {
                if (string.IsNullOrWhiteSpace(model))
                {
                    return false;
                }

                if (model.Contains("PQ3100"))
                {
                    return true;
                }

                if (model.Contains("PW3360"))
                {
                    return true;
                }
                if (model.Contains("PW3365"))
                {
                    return true;
                }
                if (model.Contains("3390"))
                {
                    return true;
                }
                if (model.Contains("PW6001"))
                {
                    return true;
                }

                if (model.Contains("LR840"))
                {
                    return true;
                }

                if (model.Contains("LR841"))
                {
                    return true;
                }
                return false;

            }
            else if (deviceSelectionType == EDeviceSelectionType.Import)
            {
                return !string.IsNullOrWhiteSpace(model);
            }

            return false;
        }
    }
}
