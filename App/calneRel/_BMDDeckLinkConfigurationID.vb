' Lists device configuration IDs as 32-bit codes. The four bytes of each code spell the tag in its
' trailing comment, with the first character in the high byte. The values are not sequential, so a
' new entry must carry its own explicit code, and the order of the list carries no meaning.
Namespace calneRel
Public Enum _BMDDeckLinkConfigurationID
    ''' <summary>
    ''' Worked example: &amp;H70, &amp;H64, &amp;H69 and &amp;H66 are the characters p, d, i and f,
    ''' which together give &amp;H70646966 for the tag pdif.
    ''' </summary>
    bmdDeckLinkConfig32PulldownSequenceInitialTimecodeFrame = &H70646966 'pdif'
    ''' <summary>
    ''' Digits in a tag are stored as characters, so the leading &amp;H33 here is the character 3,
    ''' not the number 3.
    ''' </summary>
    bmdDeckLinkConfig3GBpsVideoOutput = &H33676273 '3gbs'
    bmdDeckLinkConfig444SDIVideoOutput = &H3434346F '444o'
    bmdDeckLinkConfigAnalogAudioConsumerLevels = &H6161636C 'aacl'
    ''' <summary>
    ''' The four input scale channels differ only in the last byte, &amp;H31 to &amp;H34, which
    ''' matches the digit that ends each tag.
    ''' </summary>
    bmdDeckLinkConfigAnalogAudioInputScaleChannel1 = &H61697331 'ais1'
    bmdDeckLinkConfigAnalogAudioInputScaleChannel2 = &H61697332 'ais2'
    bmdDeckLinkConfigAnalogAudioInputScaleChannel3 = &H61697333 'ais3'
    bmdDeckLinkConfigAnalogAudioInputScaleChannel4 = &H61697334 'ais4'
    ''' <summary>
    ''' The output scale codes follow the same pattern, but their second byte is &amp;H6F (o) where
    ''' the input codes have &amp;H69 (i).
    ''' </summary>
    bmdDeckLinkConfigAnalogAudioOutputScaleChannel1 = &H616F7331 'aos1'
    bmdDeckLinkConfigAnalogAudioOutputScaleChannel2 = &H616F7332 'aos2'
    bmdDeckLinkConfigAnalogAudioOutputScaleChannel3 = &H616F7333 'aos3'
    bmdDeckLinkConfigAnalogAudioOutputScaleChannel4 = &H616F7334 'aos4'
    bmdDeckLinkConfigAnalogVideoInputFlags = &H61766966 'avif'
    bmdDeckLinkConfigAnalogVideoOutputFlags = &H61766F66 'avof'
    bmdDeckLinkConfigAudioInputConnection = &H6169636E 'aicn'
    bmdDeckLinkConfigAudioOutputAESAnalogSwitch = &H616F6161 'aoaa'
    bmdDeckLinkConfigBlackVideoOutputDuringCapture = &H62766F63 'bvoc'
    bmdDeckLinkConfigBypass = &H62797073 'byps'
    bmdDeckLinkConfigClockTimingAdjustment = &H63746164 'ctad'
    bmdDeckLinkConfigDefaultVideoOutputMode = &H64766F6D 'dvom'
    bmdDeckLinkConfigDefaultVideoOutputModeFlags = &H64766F66 'dvof'
    bmdDeckLinkConfigDigitalAudioInputScale = &H64616973 'dais'
    bmdDeckLinkConfigDigitalAudioOutputScale = &H64616F73 'daos'
    bmdDeckLinkConfigFieldFlickerRemoval = &H66646672 'fdfr'
    bmdDeckLinkConfigHD1080p24ToHD1080i5994Conversion = &H746F3539 'to59'
    bmdDeckLinkConfigHDMI3DPackingFormat = &H33647066 '3dpf'
    bmdDeckLinkConfigLowLatencyVideoOutput = &H6C6C766F 'llvo'
    bmdDeckLinkConfigReferenceInputTimingOffset = &H676C6F74 'glot'
    bmdDeckLinkConfigSwapSerialRxTx = &H73737274 'ssrt'
    bmdDeckLinkConfigUse1080pNotPsF = &H6670726F 'fpro'
    bmdDeckLinkConfigUseDedicatedLTCInput = &H646C7463 'dltc'
    ''' <summary>
    ''' The three VANC line mappings also step only in their last byte, from &amp;H31 to &amp;H33.
    ''' </summary>
    bmdDeckLinkConfigVANCSourceLine1Mapping = &H76736C31 'vsl1'
    bmdDeckLinkConfigVANCSourceLine2Mapping = &H76736C32 'vsl2'
    bmdDeckLinkConfigVANCSourceLine3Mapping = &H76736C33 'vsl3'
    ''' <summary>
    ''' Each input gain code here begins with &amp;H69 (i). The matching output gain code further
    ''' down begins with &amp;H6F (o) and otherwise has the same bytes.
    ''' </summary>
    bmdDeckLinkConfigVideoInputComponentChromaBlueGain = &H69636362 'iccb'
    bmdDeckLinkConfigVideoInputComponentChromaRedGain = &H69636372 'iccr'
    bmdDeckLinkConfigVideoInputComponentLumaGain = &H69636C67 'iclg'
    bmdDeckLinkConfigVideoInputCompositeChromaGain = &H69696367 'iicg'
    bmdDeckLinkConfigVideoInputCompositeLumaGain = &H69696C67 'iilg'
    bmdDeckLinkConfigVideoInputConnection = &H7669636E 'vicn'
    bmdDeckLinkConfigVideoInputConversionMode = &H7669636D 'vicm'
    bmdDeckLinkConfigVideoInputScanning = &H76697363 'visc'
    bmdDeckLinkConfigVideoInputSVideoChromaGain = &H69736367 'iscg'
    bmdDeckLinkConfigVideoInputSVideoLumaGain = &H69736C67 'islg'
    bmdDeckLinkConfigVideoOutputComponentChromaBlueGain = &H6F636362 'occb'
    bmdDeckLinkConfigVideoOutputComponentChromaRedGain = &H6F636372 'occr'
    bmdDeckLinkConfigVideoOutputComponentLumaGain = &H6F636C67 'oclg'
    bmdDeckLinkConfigVideoOutputCompositeChromaGain = &H6F696367 'oicg'
    bmdDeckLinkConfigVideoOutputCompositeLumaGain = &H6F696C67 'oilg'
    bmdDeckLinkConfigVideoOutputConnection = &H766F636E 'vocn'
    bmdDeckLinkConfigVideoOutputConversionMode = &H766F636D 'vocm'
    ''' <summary>
    ''' This is the largest code in the list. Its high byte &amp;H76 is below &amp;H80, so every
    ''' entry fits the enum's default Integer type without turning negative.
    ''' </summary>
    bmdDeckLinkConfigVideoOutputIdleOperation = &H766F696F 'voio'
    bmdDeckLinkConfigVideoOutputSVideoChromaGain = &H6F736367 'oscg'
    bmdDeckLinkConfigVideoOutputSVideoLumaGain = &H6F736C67 'oslg'
End Enum
End Namespace
