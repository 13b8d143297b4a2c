Partial Class frmNewEditClient
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewEditClient))
        Dim RadListDataItem391 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem392 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem393 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem394 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem395 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem396 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem397 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem398 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem399 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem400 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem401 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem402 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem403 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem404 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem405 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem406 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem407 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem408 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem409 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem410 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem411 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem412 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem413 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem414 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem415 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem416 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem417 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem418 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem419 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem420 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem421 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem422 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem423 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem424 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem425 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem426 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem427 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem428 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem429 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem430 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem431 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem432 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem433 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem434 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem435 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem436 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem437 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem438 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem439 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem440 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem441 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem442 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem443 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem444 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem445 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem446 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem447 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem448 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem449 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem450 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem451 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem452 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem453 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem454 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem455 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem456 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem457 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem458 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem459 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem460 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem461 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem462 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem463 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem464 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem465 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem466 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem467 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem468 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem469 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem470 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem471 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem472 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem473 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem474 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem475 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem476 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem477 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem478 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem479 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem480 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem481 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem482 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem483 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem484 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem485 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem486 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem487 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem488 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem489 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem490 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem491 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem492 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem493 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem494 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem495 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem496 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem497 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem498 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem499 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem500 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem501 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem502 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem503 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem504 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem505 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem506 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem507 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem508 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem509 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem510 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem511 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem512 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem513 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem514 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem515 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem516 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem517 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem518 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem519 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem520 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem521 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem522 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem523 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem524 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem525 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem526 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem527 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem528 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem529 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem530 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem531 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem532 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem533 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem534 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem535 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem536 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem537 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem538 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem539 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem540 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem541 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem542 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem543 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem544 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem545 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem546 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem547 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem548 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem549 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem550 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem551 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem552 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem553 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem554 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem555 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem556 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem557 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem558 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem559 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem560 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem561 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem562 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem563 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem564 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem565 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem566 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem567 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem568 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem569 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem570 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem571 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem572 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem573 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem574 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem575 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem576 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem577 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem578 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem579 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem580 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem581 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem582 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem583 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem584 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem585 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem45 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem46 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem47 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem48 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem49 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem50 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem51 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem52 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem53 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem54 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem55 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem56 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem57 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem58 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem59 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem60 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem61 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem62 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem63 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem64 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem65 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem66 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem67 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem68 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem69 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem70 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem71 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem72 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem73 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem74 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem75 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem76 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem77 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem78 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem79 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem80 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem81 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem82 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem83 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem84 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem85 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem86 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem87 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem88 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem89 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem90 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem91 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem92 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem93 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem94 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem95 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem96 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem97 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem98 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem99 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem100 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem101 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem102 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem103 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem104 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem105 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem106 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem107 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem108 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem109 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem110 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem111 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem112 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem113 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem114 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem115 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem116 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem117 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem118 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem119 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem120 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem121 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem122 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem123 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem124 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem125 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem126 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem127 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem128 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem129 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem130 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem131 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem132 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem133 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem134 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem135 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem136 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem137 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem138 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem139 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem140 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem141 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem142 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem143 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem144 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem145 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem146 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem147 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem148 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem149 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem150 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem151 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem152 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem153 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem154 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem155 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem156 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem157 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem158 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem159 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem160 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem161 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem162 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem163 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem164 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem165 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem166 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem167 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem168 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem169 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem170 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem171 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem172 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem173 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem174 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem175 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem176 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem177 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem178 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem179 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem180 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem181 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem182 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem183 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem184 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem185 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem186 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem187 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem188 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem189 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem190 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem191 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem192 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem193 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem194 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem195 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Me.CurrencyPolicyContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.RoboContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.CopierContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.MandatoryScriptsPolicyContainer = New Telerik.WinControls.UI.RadPopupContainer()
        Me.btnAdvancedPolicyAssignment = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        Me.btnSubmit = New Telerik.WinControls.UI.RadButton()
        Me.chkLocked = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkIgnoreLiq = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkForceChangePW = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkDemo = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblFirstName = New Telerik.WinControls.UI.RadLabel()
        Me.txtLastName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblLastName = New Telerik.WinControls.UI.RadLabel()
        Me.lblAccountID = New Telerik.WinControls.UI.RadLabel()
        Me.txtEmail = New Telerik.WinControls.UI.RadTextBox()
        Me.lblEmail = New Telerik.WinControls.UI.RadLabel()
        Me.txtPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPassword = New Telerik.WinControls.UI.RadLabel()
        Me.txtUsername = New Telerik.WinControls.UI.RadTextBox()
        Me.lblUsername = New Telerik.WinControls.UI.RadLabel()
        Me.chkOffice = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtTelePass = New Telerik.WinControls.UI.RadTextBox()
        Me.lblTelePass = New Telerik.WinControls.UI.RadLabel()
        Me.txtMobile = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMobile = New Telerik.WinControls.UI.RadLabel()
        Me.lblCountry = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCountry = New Telerik.WinControls.UI.RadDropDownList()
        Me.DropDownTradingType = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblTradingType = New Telerik.WinControls.UI.RadLabel()
        Me.txtAddress = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAddress = New Telerik.WinControls.UI.RadLabel()
        Me.txtFirstName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblCurrencyPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownGenericPolicy = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblGenericPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.lblNote = New Telerik.WinControls.UI.RadLabel()
        Me.btnHideNote = New System.Windows.Forms.LinkLabel()
        Me.txtAccountID = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnEditClientGenericPolicies = New System.Windows.Forms.LinkLabel()
        Me.btnEditClientCurrenciesPolicies = New System.Windows.Forms.LinkLabel()
        Me.grpDealerInfo = New Telerik.WinControls.UI.RadGroupBox()
        Me.DropDownDealerCurPolicy = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblDealerCurPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownDealerGenPolicy = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblDealerGenericPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.txtDealerPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblDealerPassword = New Telerik.WinControls.UI.RadLabel()
        Me.txtDealerUsername = New Telerik.WinControls.UI.RadTextBox()
        Me.lblDealerUsername = New Telerik.WinControls.UI.RadLabel()
        Me.chkIsMultiSession = New Telerik.WinControls.UI.RadCheckBox()
        Me.btnEditRoboPolicies = New System.Windows.Forms.LinkLabel()
        Me.lblRoboPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.txtBlockTrade = New Telerik.WinControls.UI.RadTextBox()
        Me.lblBlockTrade = New Telerik.WinControls.UI.RadLabel()
        Me.chkValidateMoneyBeforeEntry = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkValidateMoneyBeforeClose = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtPercentage4 = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPercentage4 = New Telerik.WinControls.UI.RadLabel()
        Me.txtPercentage3 = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPercentage3 = New Telerik.WinControls.UI.RadLabel()
        Me.txtPercentage2 = New Telerik.WinControls.UI.RadTextBox()
        Me.txtPercentage1 = New Telerik.WinControls.UI.RadTextBox()
        Me.lblPercentage1 = New Telerik.WinControls.UI.RadLabel()
        Me.lblPercentage2 = New Telerik.WinControls.UI.RadLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chk2FA = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkClientExecution = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkCanTransferMoney = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtSecondPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblSecondPass = New Telerik.WinControls.UI.RadLabel()
        Me.FPCheckboxes = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkCanTransferPosition = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkCloseOnly = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkNoSellAtLoss = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnableCashDelivery = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEnableEntryOrders = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkIgnoreBlockTradeIfInLoss = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkSendEmail = New Telerik.WinControls.UI.RadCheckBox()
        Me.DropDownCurrencyPolicy = New Telerik.WinControls.UI.RadPopupEditor()
        Me.DropDownRoboPolicy = New Telerik.WinControls.UI.RadPopupEditor()
        Me.txtScriptSign = New Telerik.WinControls.UI.RadTextBox()
        Me.lblScriptSign = New Telerik.WinControls.UI.RadLabel()
        Me.lblLoanPercentage = New Telerik.WinControls.UI.RadLabel()
        Me.txtLoanPercentage = New Telerik.WinControls.UI.RadTextBox()
        Me.lblAccountPrefix = New Telerik.WinControls.UI.RadLabel()
        Me.txtAccountPrefix = New Telerik.WinControls.UI.RadTextBox()
        Me.PageViewControls = New Telerik.WinControls.UI.RadPageView()
        Me.PageMandatory = New Telerik.WinControls.UI.RadPageViewPage()
        Me.chkMandatorySendEmail = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtMandatoryUsername = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMandatoryUsername = New Telerik.WinControls.UI.RadLabel()
        Me.txtMandatoryPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblMandatoryPassword = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMandatoryCountry = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblMandatoryCountry = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMandatoryGenPolicy = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblMandatoryGenPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMandatoryScriptsPolicy = New Telerik.WinControls.UI.RadPopupEditor()
        Me.btnMandatoryEditGenPolicy = New System.Windows.Forms.LinkLabel()
        Me.lblMandatoryScriptsPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.btnMandatoryEditScriptsPolicy = New System.Windows.Forms.LinkLabel()
        Me.lblMandatoryFirstName = New Telerik.WinControls.UI.RadLabel()
        Me.txtMandatoryFirstName = New Telerik.WinControls.UI.RadTextBox()
        Me.PageAccountInfo = New Telerik.WinControls.UI.RadPageViewPage()
        Me.chkWithDealer = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtMaxUsers = New Telerik.WinControls.UI.RadTextBox()
        Me.chkIsWhitelabel = New Telerik.WinControls.UI.RadCheckBox()
        Me.PagePolicies = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnAgentCommission = New Telerik.WinControls.UI.RadButton()
        Me.btnEditAgentCommissionPolicies = New System.Windows.Forms.LinkLabel()
        Me.DropDownAccountCopierPolicy = New Telerik.WinControls.UI.RadPopupEditor()
        Me.txtAccountCopierAccountId = New Telerik.WinControls.UI.RadTextBox()
        Me.btnEditAccountCopierPolicies = New System.Windows.Forms.LinkLabel()
        Me.lblCopierPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.lblAgentPolicy = New Telerik.WinControls.UI.RadLabel()
        Me.PagePercentages = New Telerik.WinControls.UI.RadPageViewPage()
        Me.PageYesNo = New Telerik.WinControls.UI.RadPageViewPage()
        Me.PageContactInfo = New Telerik.WinControls.UI.RadPageViewPage()
        Me.PageOthers = New Telerik.WinControls.UI.RadPageViewPage()
        Me.txtInvestorPassword = New Telerik.WinControls.UI.RadTextBox()
        Me.lblInvestorPassword = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownCurrencies = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblCurrency = New Telerik.WinControls.UI.RadLabel()
        Me.DropDownMultiEdit = New Telerik.WinControls.UI.RadCheckedDropDownList()
        Me.grpMultiEdit = New Telerik.WinControls.UI.RadGroupBox()
        Me.chkMandatoryIsVerified = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkIsVerified = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.CurrencyPolicyContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CurrencyPolicyContainer.SuspendLayout()
        CType(Me.RoboContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RoboContainer.SuspendLayout()
        CType(Me.CopierContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CopierContainer.SuspendLayout()
        CType(Me.MandatoryScriptsPolicyContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MandatoryScriptsPolicyContainer.SuspendLayout()
        CType(Me.btnAdvancedPolicyAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreLiq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForceChangePW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccountID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOffice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelePass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTelePass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMobile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownTradingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTradingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrencyPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNote.SuspendLayout()
        CType(Me.txtAccountID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDealerInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDealerInfo.SuspendLayout()
        CType(Me.DropDownDealerCurPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealerCurPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownDealerGenPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealerGenericPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDealerPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealerPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDealerUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDealerUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsMultiSession, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRoboPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBlockTrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBlockTrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidateMoneyBeforeEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValidateMoneyBeforeClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentage4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPercentage4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentage3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPercentage3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercentage1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPercentage1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPercentage2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk2FA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientExecution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCanTransferMoney, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecondPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSecondPass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FPCheckboxes.SuspendLayout()
        CType(Me.chkCanTransferPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCloseOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoSellAtLoss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableCashDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableEntryOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreBlockTradeIfInLoss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencyPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownCurrencyPolicy.SuspendLayout()
        CType(Me.DropDownRoboPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownRoboPolicy.SuspendLayout()
        CType(Me.txtScriptSign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblScriptSign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoanPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLoanPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAccountPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountPrefix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PageViewControls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageViewControls.SuspendLayout()
        Me.PageMandatory.SuspendLayout()
        CType(Me.chkMandatorySendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMandatoryUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMandatoryUsername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMandatoryPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMandatoryPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMandatoryCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMandatoryCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMandatoryGenPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMandatoryGenPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMandatoryScriptsPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownMandatoryScriptsPolicy.SuspendLayout()
        CType(Me.lblMandatoryScriptsPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMandatoryFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMandatoryFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageAccountInfo.SuspendLayout()
        CType(Me.chkWithDealer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsWhitelabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PagePolicies.SuspendLayout()
        CType(Me.btnAgentCommission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownAccountCopierPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DropDownAccountCopierPolicy.SuspendLayout()
        CType(Me.txtAccountCopierAccountId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCopierPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAgentPolicy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PagePercentages.SuspendLayout()
        Me.PageYesNo.SuspendLayout()
        Me.PageContactInfo.SuspendLayout()
        Me.PageOthers.SuspendLayout()
        CType(Me.txtInvestorPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInvestorPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DropDownMultiEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMultiEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMultiEdit.SuspendLayout()
        CType(Me.chkMandatoryIsVerified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsVerified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CurrencyPolicyContainer
        '
        resources.ApplyResources(Me.CurrencyPolicyContainer, "CurrencyPolicyContainer")
        Me.CurrencyPolicyContainer.Name = "CurrencyPolicyContainer"
        '
        'CurrencyPolicyContainer.PanelContainer
        '
        resources.ApplyResources(Me.CurrencyPolicyContainer.PanelContainer, "CurrencyPolicyContainer.PanelContainer")
        '
        'RoboContainer
        '
        resources.ApplyResources(Me.RoboContainer, "RoboContainer")
        Me.RoboContainer.Name = "RoboContainer"
        '
        'RoboContainer.PanelContainer
        '
        resources.ApplyResources(Me.RoboContainer.PanelContainer, "RoboContainer.PanelContainer")
        '
        'CopierContainer
        '
        resources.ApplyResources(Me.CopierContainer, "CopierContainer")
        Me.CopierContainer.Name = "CopierContainer"
        '
        'CopierContainer.PanelContainer
        '
        resources.ApplyResources(Me.CopierContainer.PanelContainer, "CopierContainer.PanelContainer")
        '
        'MandatoryScriptsPolicyContainer
        '
        resources.ApplyResources(Me.MandatoryScriptsPolicyContainer, "MandatoryScriptsPolicyContainer")
        Me.MandatoryScriptsPolicyContainer.Name = "MandatoryScriptsPolicyContainer"
        '
        'MandatoryScriptsPolicyContainer.PanelContainer
        '
        resources.ApplyResources(Me.MandatoryScriptsPolicyContainer.PanelContainer, "MandatoryScriptsPolicyContainer.PanelContainer")
        '
        'btnAdvancedPolicyAssignment
        '
        Me.btnAdvancedPolicyAssignment.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnAdvancedPolicyAssignment, "btnAdvancedPolicyAssignment")
        Me.btnAdvancedPolicyAssignment.Name = "btnAdvancedPolicyAssignment"
        Me.btnAdvancedPolicyAssignment.ThemeName = "ControlDefault"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.ThemeName = "ControlDefault"
        '
        'btnSubmit
        '
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.ThemeName = "ControlDefault"
        '
        'chkLocked
        '
        resources.ApplyResources(Me.chkLocked, "chkLocked")
        Me.chkLocked.Name = "chkLocked"
        Me.chkLocked.ThemeName = "ControlDefault"
        '
        'chkIgnoreLiq
        '
        resources.ApplyResources(Me.chkIgnoreLiq, "chkIgnoreLiq")
        Me.chkIgnoreLiq.Name = "chkIgnoreLiq"
        Me.chkIgnoreLiq.ThemeName = "ControlDefault"
        '
        'chkForceChangePW
        '
        resources.ApplyResources(Me.chkForceChangePW, "chkForceChangePW")
        Me.chkForceChangePW.Name = "chkForceChangePW"
        Me.chkForceChangePW.ThemeName = "ControlDefault"
        '
        'chkDemo
        '
        resources.ApplyResources(Me.chkDemo, "chkDemo")
        Me.chkDemo.Name = "chkDemo"
        Me.chkDemo.ThemeName = "ControlDefault"
        '
        'lblFirstName
        '
        resources.ApplyResources(Me.lblFirstName, "lblFirstName")
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.ThemeName = "ControlDefault"
        '
        'txtLastName
        '
        resources.ApplyResources(Me.txtLastName, "txtLastName")
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.ShowClearButton = True
        Me.txtLastName.ThemeName = "ControlDefault"
        '
        'lblLastName
        '
        resources.ApplyResources(Me.lblLastName, "lblLastName")
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.ThemeName = "ControlDefault"
        '
        'lblAccountID
        '
        resources.ApplyResources(Me.lblAccountID, "lblAccountID")
        Me.lblAccountID.Name = "lblAccountID"
        Me.lblAccountID.ThemeName = "ControlDefault"
        '
        'txtEmail
        '
        Me.txtEmail.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ShowClearButton = True
        Me.txtEmail.ThemeName = "ControlDefault"
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.ThemeName = "ControlDefault"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.ShowClearButton = True
        Me.txtPassword.ThemeName = "ControlDefault"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.ThemeName = "ControlDefault"
        '
        'txtUsername
        '
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.ShowClearButton = True
        Me.txtUsername.ThemeName = "ControlDefault"
        '
        'lblUsername
        '
        resources.ApplyResources(Me.lblUsername, "lblUsername")
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.ThemeName = "ControlDefault"
        '
        'chkOffice
        '
        resources.ApplyResources(Me.chkOffice, "chkOffice")
        Me.chkOffice.Name = "chkOffice"
        Me.chkOffice.ThemeName = "ControlDefault"
        '
        'txtTelePass
        '
        resources.ApplyResources(Me.txtTelePass, "txtTelePass")
        Me.txtTelePass.Name = "txtTelePass"
        Me.txtTelePass.ShowClearButton = True
        Me.txtTelePass.ThemeName = "ControlDefault"
        '
        'lblTelePass
        '
        resources.ApplyResources(Me.lblTelePass, "lblTelePass")
        Me.lblTelePass.Name = "lblTelePass"
        Me.lblTelePass.ThemeName = "ControlDefault"
        '
        'txtMobile
        '
        resources.ApplyResources(Me.txtMobile, "txtMobile")
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.ShowClearButton = True
        Me.txtMobile.ThemeName = "ControlDefault"
        '
        'lblMobile
        '
        resources.ApplyResources(Me.lblMobile, "lblMobile")
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.ThemeName = "ControlDefault"
        '
        'lblCountry
        '
        resources.ApplyResources(Me.lblCountry, "lblCountry")
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.ThemeName = "ControlDefault"
        '
        'DropDownCountry
        '
        Me.DropDownCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCountry.DropDownAnimationEnabled = True
        resources.ApplyResources(RadListDataItem391, "RadListDataItem391")
        resources.ApplyResources(RadListDataItem392, "RadListDataItem392")
        resources.ApplyResources(RadListDataItem393, "RadListDataItem393")
        resources.ApplyResources(RadListDataItem394, "RadListDataItem394")
        resources.ApplyResources(RadListDataItem395, "RadListDataItem395")
        resources.ApplyResources(RadListDataItem396, "RadListDataItem396")
        resources.ApplyResources(RadListDataItem397, "RadListDataItem397")
        resources.ApplyResources(RadListDataItem398, "RadListDataItem398")
        resources.ApplyResources(RadListDataItem399, "RadListDataItem399")
        resources.ApplyResources(RadListDataItem400, "RadListDataItem400")
        resources.ApplyResources(RadListDataItem401, "RadListDataItem401")
        resources.ApplyResources(RadListDataItem402, "RadListDataItem402")
        resources.ApplyResources(RadListDataItem403, "RadListDataItem403")
        resources.ApplyResources(RadListDataItem404, "RadListDataItem404")
        resources.ApplyResources(RadListDataItem405, "RadListDataItem405")
        resources.ApplyResources(RadListDataItem406, "RadListDataItem406")
        resources.ApplyResources(RadListDataItem407, "RadListDataItem407")
        resources.ApplyResources(RadListDataItem408, "RadListDataItem408")
        resources.ApplyResources(RadListDataItem409, "RadListDataItem409")
        resources.ApplyResources(RadListDataItem410, "RadListDataItem410")
        resources.ApplyResources(RadListDataItem411, "RadListDataItem411")
        resources.ApplyResources(RadListDataItem412, "RadListDataItem412")
        resources.ApplyResources(RadListDataItem413, "RadListDataItem413")
        resources.ApplyResources(RadListDataItem414, "RadListDataItem414")
        resources.ApplyResources(RadListDataItem415, "RadListDataItem415")
        resources.ApplyResources(RadListDataItem416, "RadListDataItem416")
        resources.ApplyResources(RadListDataItem417, "RadListDataItem417")
        resources.ApplyResources(RadListDataItem418, "RadListDataItem418")
        resources.ApplyResources(RadListDataItem419, "RadListDataItem419")
        resources.ApplyResources(RadListDataItem420, "RadListDataItem420")
        resources.ApplyResources(RadListDataItem421, "RadListDataItem421")
        resources.ApplyResources(RadListDataItem422, "RadListDataItem422")
        resources.ApplyResources(RadListDataItem423, "RadListDataItem423")
        resources.ApplyResources(RadListDataItem424, "RadListDataItem424")
        resources.ApplyResources(RadListDataItem425, "RadListDataItem425")
        resources.ApplyResources(RadListDataItem426, "RadListDataItem426")
        resources.ApplyResources(RadListDataItem427, "RadListDataItem427")
        resources.ApplyResources(RadListDataItem428, "RadListDataItem428")
        resources.ApplyResources(RadListDataItem429, "RadListDataItem429")
        resources.ApplyResources(RadListDataItem430, "RadListDataItem430")
        resources.ApplyResources(RadListDataItem431, "RadListDataItem431")
        resources.ApplyResources(RadListDataItem432, "RadListDataItem432")
        resources.ApplyResources(RadListDataItem433, "RadListDataItem433")
        resources.ApplyResources(RadListDataItem434, "RadListDataItem434")
        resources.ApplyResources(RadListDataItem435, "RadListDataItem435")
        resources.ApplyResources(RadListDataItem436, "RadListDataItem436")
        resources.ApplyResources(RadListDataItem437, "RadListDataItem437")
        resources.ApplyResources(RadListDataItem438, "RadListDataItem438")
        resources.ApplyResources(RadListDataItem439, "RadListDataItem439")
        resources.ApplyResources(RadListDataItem440, "RadListDataItem440")
        resources.ApplyResources(RadListDataItem441, "RadListDataItem441")
        resources.ApplyResources(RadListDataItem442, "RadListDataItem442")
        resources.ApplyResources(RadListDataItem443, "RadListDataItem443")
        resources.ApplyResources(RadListDataItem444, "RadListDataItem444")
        resources.ApplyResources(RadListDataItem445, "RadListDataItem445")
        resources.ApplyResources(RadListDataItem446, "RadListDataItem446")
        resources.ApplyResources(RadListDataItem447, "RadListDataItem447")
        resources.ApplyResources(RadListDataItem448, "RadListDataItem448")
        resources.ApplyResources(RadListDataItem449, "RadListDataItem449")
        resources.ApplyResources(RadListDataItem450, "RadListDataItem450")
        resources.ApplyResources(RadListDataItem451, "RadListDataItem451")
        resources.ApplyResources(RadListDataItem452, "RadListDataItem452")
        resources.ApplyResources(RadListDataItem453, "RadListDataItem453")
        resources.ApplyResources(RadListDataItem454, "RadListDataItem454")
        resources.ApplyResources(RadListDataItem455, "RadListDataItem455")
        resources.ApplyResources(RadListDataItem456, "RadListDataItem456")
        resources.ApplyResources(RadListDataItem457, "RadListDataItem457")
        resources.ApplyResources(RadListDataItem458, "RadListDataItem458")
        resources.ApplyResources(RadListDataItem459, "RadListDataItem459")
        resources.ApplyResources(RadListDataItem460, "RadListDataItem460")
        resources.ApplyResources(RadListDataItem461, "RadListDataItem461")
        resources.ApplyResources(RadListDataItem462, "RadListDataItem462")
        resources.ApplyResources(RadListDataItem463, "RadListDataItem463")
        resources.ApplyResources(RadListDataItem464, "RadListDataItem464")
        resources.ApplyResources(RadListDataItem465, "RadListDataItem465")
        resources.ApplyResources(RadListDataItem466, "RadListDataItem466")
        resources.ApplyResources(RadListDataItem467, "RadListDataItem467")
        resources.ApplyResources(RadListDataItem468, "RadListDataItem468")
        resources.ApplyResources(RadListDataItem469, "RadListDataItem469")
        resources.ApplyResources(RadListDataItem470, "RadListDataItem470")
        resources.ApplyResources(RadListDataItem471, "RadListDataItem471")
        resources.ApplyResources(RadListDataItem472, "RadListDataItem472")
        resources.ApplyResources(RadListDataItem473, "RadListDataItem473")
        resources.ApplyResources(RadListDataItem474, "RadListDataItem474")
        resources.ApplyResources(RadListDataItem475, "RadListDataItem475")
        resources.ApplyResources(RadListDataItem476, "RadListDataItem476")
        resources.ApplyResources(RadListDataItem477, "RadListDataItem477")
        resources.ApplyResources(RadListDataItem478, "RadListDataItem478")
        resources.ApplyResources(RadListDataItem479, "RadListDataItem479")
        resources.ApplyResources(RadListDataItem480, "RadListDataItem480")
        resources.ApplyResources(RadListDataItem481, "RadListDataItem481")
        resources.ApplyResources(RadListDataItem482, "RadListDataItem482")
        resources.ApplyResources(RadListDataItem483, "RadListDataItem483")
        resources.ApplyResources(RadListDataItem484, "RadListDataItem484")
        resources.ApplyResources(RadListDataItem485, "RadListDataItem485")
        resources.ApplyResources(RadListDataItem486, "RadListDataItem486")
        resources.ApplyResources(RadListDataItem487, "RadListDataItem487")
        resources.ApplyResources(RadListDataItem488, "RadListDataItem488")
        resources.ApplyResources(RadListDataItem489, "RadListDataItem489")
        resources.ApplyResources(RadListDataItem490, "RadListDataItem490")
        resources.ApplyResources(RadListDataItem491, "RadListDataItem491")
        resources.ApplyResources(RadListDataItem492, "RadListDataItem492")
        resources.ApplyResources(RadListDataItem493, "RadListDataItem493")
        resources.ApplyResources(RadListDataItem494, "RadListDataItem494")
        resources.ApplyResources(RadListDataItem495, "RadListDataItem495")
        resources.ApplyResources(RadListDataItem496, "RadListDataItem496")
        resources.ApplyResources(RadListDataItem497, "RadListDataItem497")
        resources.ApplyResources(RadListDataItem498, "RadListDataItem498")
        resources.ApplyResources(RadListDataItem499, "RadListDataItem499")
        resources.ApplyResources(RadListDataItem500, "RadListDataItem500")
        resources.ApplyResources(RadListDataItem501, "RadListDataItem501")
        resources.ApplyResources(RadListDataItem502, "RadListDataItem502")
        resources.ApplyResources(RadListDataItem503, "RadListDataItem503")
        resources.ApplyResources(RadListDataItem504, "RadListDataItem504")
        resources.ApplyResources(RadListDataItem505, "RadListDataItem505")
        resources.ApplyResources(RadListDataItem506, "RadListDataItem506")
        resources.ApplyResources(RadListDataItem507, "RadListDataItem507")
        resources.ApplyResources(RadListDataItem508, "RadListDataItem508")
        resources.ApplyResources(RadListDataItem509, "RadListDataItem509")
        resources.ApplyResources(RadListDataItem510, "RadListDataItem510")
        resources.ApplyResources(RadListDataItem511, "RadListDataItem511")
        resources.ApplyResources(RadListDataItem512, "RadListDataItem512")
        resources.ApplyResources(RadListDataItem513, "RadListDataItem513")
        resources.ApplyResources(RadListDataItem514, "RadListDataItem514")
        resources.ApplyResources(RadListDataItem515, "RadListDataItem515")
        resources.ApplyResources(RadListDataItem516, "RadListDataItem516")
        resources.ApplyResources(RadListDataItem517, "RadListDataItem517")
        resources.ApplyResources(RadListDataItem518, "RadListDataItem518")
        resources.ApplyResources(RadListDataItem519, "RadListDataItem519")
        resources.ApplyResources(RadListDataItem520, "RadListDataItem520")
        resources.ApplyResources(RadListDataItem521, "RadListDataItem521")
        resources.ApplyResources(RadListDataItem522, "RadListDataItem522")
        resources.ApplyResources(RadListDataItem523, "RadListDataItem523")
        resources.ApplyResources(RadListDataItem524, "RadListDataItem524")
        resources.ApplyResources(RadListDataItem525, "RadListDataItem525")
        resources.ApplyResources(RadListDataItem526, "RadListDataItem526")
        resources.ApplyResources(RadListDataItem527, "RadListDataItem527")
        resources.ApplyResources(RadListDataItem528, "RadListDataItem528")
        resources.ApplyResources(RadListDataItem529, "RadListDataItem529")
        resources.ApplyResources(RadListDataItem530, "RadListDataItem530")
        resources.ApplyResources(RadListDataItem531, "RadListDataItem531")
        resources.ApplyResources(RadListDataItem532, "RadListDataItem532")
        resources.ApplyResources(RadListDataItem533, "RadListDataItem533")
        resources.ApplyResources(RadListDataItem534, "RadListDataItem534")
        resources.ApplyResources(RadListDataItem535, "RadListDataItem535")
        resources.ApplyResources(RadListDataItem536, "RadListDataItem536")
        resources.ApplyResources(RadListDataItem537, "RadListDataItem537")
        resources.ApplyResources(RadListDataItem538, "RadListDataItem538")
        resources.ApplyResources(RadListDataItem539, "RadListDataItem539")
        resources.ApplyResources(RadListDataItem540, "RadListDataItem540")
        resources.ApplyResources(RadListDataItem541, "RadListDataItem541")
        resources.ApplyResources(RadListDataItem542, "RadListDataItem542")
        resources.ApplyResources(RadListDataItem543, "RadListDataItem543")
        resources.ApplyResources(RadListDataItem544, "RadListDataItem544")
        resources.ApplyResources(RadListDataItem545, "RadListDataItem545")
        resources.ApplyResources(RadListDataItem546, "RadListDataItem546")
        resources.ApplyResources(RadListDataItem547, "RadListDataItem547")
        resources.ApplyResources(RadListDataItem548, "RadListDataItem548")
        resources.ApplyResources(RadListDataItem549, "RadListDataItem549")
        resources.ApplyResources(RadListDataItem550, "RadListDataItem550")
        resources.ApplyResources(RadListDataItem551, "RadListDataItem551")
        resources.ApplyResources(RadListDataItem552, "RadListDataItem552")
        resources.ApplyResources(RadListDataItem553, "RadListDataItem553")
        resources.ApplyResources(RadListDataItem554, "RadListDataItem554")
        resources.ApplyResources(RadListDataItem555, "RadListDataItem555")
        resources.ApplyResources(RadListDataItem556, "RadListDataItem556")
        resources.ApplyResources(RadListDataItem557, "RadListDataItem557")
        resources.ApplyResources(RadListDataItem558, "RadListDataItem558")
        resources.ApplyResources(RadListDataItem559, "RadListDataItem559")
        resources.ApplyResources(RadListDataItem560, "RadListDataItem560")
        resources.ApplyResources(RadListDataItem561, "RadListDataItem561")
        resources.ApplyResources(RadListDataItem562, "RadListDataItem562")
        resources.ApplyResources(RadListDataItem563, "RadListDataItem563")
        resources.ApplyResources(RadListDataItem564, "RadListDataItem564")
        resources.ApplyResources(RadListDataItem565, "RadListDataItem565")
        resources.ApplyResources(RadListDataItem566, "RadListDataItem566")
        resources.ApplyResources(RadListDataItem567, "RadListDataItem567")
        resources.ApplyResources(RadListDataItem568, "RadListDataItem568")
        resources.ApplyResources(RadListDataItem569, "RadListDataItem569")
        resources.ApplyResources(RadListDataItem570, "RadListDataItem570")
        resources.ApplyResources(RadListDataItem571, "RadListDataItem571")
        resources.ApplyResources(RadListDataItem572, "RadListDataItem572")
        resources.ApplyResources(RadListDataItem573, "RadListDataItem573")
        resources.ApplyResources(RadListDataItem574, "RadListDataItem574")
        resources.ApplyResources(RadListDataItem575, "RadListDataItem575")
        resources.ApplyResources(RadListDataItem576, "RadListDataItem576")
        resources.ApplyResources(RadListDataItem577, "RadListDataItem577")
        resources.ApplyResources(RadListDataItem578, "RadListDataItem578")
        resources.ApplyResources(RadListDataItem579, "RadListDataItem579")
        resources.ApplyResources(RadListDataItem580, "RadListDataItem580")
        resources.ApplyResources(RadListDataItem581, "RadListDataItem581")
        resources.ApplyResources(RadListDataItem582, "RadListDataItem582")
        resources.ApplyResources(RadListDataItem583, "RadListDataItem583")
        resources.ApplyResources(RadListDataItem584, "RadListDataItem584")
        resources.ApplyResources(RadListDataItem585, "RadListDataItem585")
        Me.DropDownCountry.Items.Add(RadListDataItem391)
        Me.DropDownCountry.Items.Add(RadListDataItem392)
        Me.DropDownCountry.Items.Add(RadListDataItem393)
        Me.DropDownCountry.Items.Add(RadListDataItem394)
        Me.DropDownCountry.Items.Add(RadListDataItem395)
        Me.DropDownCountry.Items.Add(RadListDataItem396)
        Me.DropDownCountry.Items.Add(RadListDataItem397)
        Me.DropDownCountry.Items.Add(RadListDataItem398)
        Me.DropDownCountry.Items.Add(RadListDataItem399)
        Me.DropDownCountry.Items.Add(RadListDataItem400)
        Me.DropDownCountry.Items.Add(RadListDataItem401)
        Me.DropDownCountry.Items.Add(RadListDataItem402)
        Me.DropDownCountry.Items.Add(RadListDataItem403)
        Me.DropDownCountry.Items.Add(RadListDataItem404)
        Me.DropDownCountry.Items.Add(RadListDataItem405)
        Me.DropDownCountry.Items.Add(RadListDataItem406)
        Me.DropDownCountry.Items.Add(RadListDataItem407)
        Me.DropDownCountry.Items.Add(RadListDataItem408)
        Me.DropDownCountry.Items.Add(RadListDataItem409)
        Me.DropDownCountry.Items.Add(RadListDataItem410)
        Me.DropDownCountry.Items.Add(RadListDataItem411)
        Me.DropDownCountry.Items.Add(RadListDataItem412)
        Me.DropDownCountry.Items.Add(RadListDataItem413)
        Me.DropDownCountry.Items.Add(RadListDataItem414)
        Me.DropDownCountry.Items.Add(RadListDataItem415)
        Me.DropDownCountry.Items.Add(RadListDataItem416)
        Me.DropDownCountry.Items.Add(RadListDataItem417)
        Me.DropDownCountry.Items.Add(RadListDataItem418)
        Me.DropDownCountry.Items.Add(RadListDataItem419)
        Me.DropDownCountry.Items.Add(RadListDataItem420)
        Me.DropDownCountry.Items.Add(RadListDataItem421)
        Me.DropDownCountry.Items.Add(RadListDataItem422)
        Me.DropDownCountry.Items.Add(RadListDataItem423)
        Me.DropDownCountry.Items.Add(RadListDataItem424)
        Me.DropDownCountry.Items.Add(RadListDataItem425)
        Me.DropDownCountry.Items.Add(RadListDataItem426)
        Me.DropDownCountry.Items.Add(RadListDataItem427)
        Me.DropDownCountry.Items.Add(RadListDataItem428)
        Me.DropDownCountry.Items.Add(RadListDataItem429)
        Me.DropDownCountry.Items.Add(RadListDataItem430)
        Me.DropDownCountry.Items.Add(RadListDataItem431)
        Me.DropDownCountry.Items.Add(RadListDataItem432)
        Me.DropDownCountry.Items.Add(RadListDataItem433)
        Me.DropDownCountry.Items.Add(RadListDataItem434)
        Me.DropDownCountry.Items.Add(RadListDataItem435)
        Me.DropDownCountry.Items.Add(RadListDataItem436)
        Me.DropDownCountry.Items.Add(RadListDataItem437)
        Me.DropDownCountry.Items.Add(RadListDataItem438)
        Me.DropDownCountry.Items.Add(RadListDataItem439)
        Me.DropDownCountry.Items.Add(RadListDataItem440)
        Me.DropDownCountry.Items.Add(RadListDataItem441)
        Me.DropDownCountry.Items.Add(RadListDataItem442)
        Me.DropDownCountry.Items.Add(RadListDataItem443)
        Me.DropDownCountry.Items.Add(RadListDataItem444)
        Me.DropDownCountry.Items.Add(RadListDataItem445)
        Me.DropDownCountry.Items.Add(RadListDataItem446)
        Me.DropDownCountry.Items.Add(RadListDataItem447)
        Me.DropDownCountry.Items.Add(RadListDataItem448)
        Me.DropDownCountry.Items.Add(RadListDataItem449)
        Me.DropDownCountry.Items.Add(RadListDataItem450)
        Me.DropDownCountry.Items.Add(RadListDataItem451)
        Me.DropDownCountry.Items.Add(RadListDataItem452)
        Me.DropDownCountry.Items.Add(RadListDataItem453)
        Me.DropDownCountry.Items.Add(RadListDataItem454)
        Me.DropDownCountry.Items.Add(RadListDataItem455)
        Me.DropDownCountry.Items.Add(RadListDataItem456)
        Me.DropDownCountry.Items.Add(RadListDataItem457)
        Me.DropDownCountry.Items.Add(RadListDataItem458)
        Me.DropDownCountry.Items.Add(RadListDataItem459)
        Me.DropDownCountry.Items.Add(RadListDataItem460)
        Me.DropDownCountry.Items.Add(RadListDataItem461)
        Me.DropDownCountry.Items.Add(RadListDataItem462)
        Me.DropDownCountry.Items.Add(RadListDataItem463)
        Me.DropDownCountry.Items.Add(RadListDataItem464)
        Me.DropDownCountry.Items.Add(RadListDataItem465)
        Me.DropDownCountry.Items.Add(RadListDataItem466)
        Me.DropDownCountry.Items.Add(RadListDataItem467)
        Me.DropDownCountry.Items.Add(RadListDataItem468)
        Me.DropDownCountry.Items.Add(RadListDataItem469)
        Me.DropDownCountry.Items.Add(RadListDataItem470)
        Me.DropDownCountry.Items.Add(RadListDataItem471)
        Me.DropDownCountry.Items.Add(RadListDataItem472)
        Me.DropDownCountry.Items.Add(RadListDataItem473)
        Me.DropDownCountry.Items.Add(RadListDataItem474)
        Me.DropDownCountry.Items.Add(RadListDataItem475)
        Me.DropDownCountry.Items.Add(RadListDataItem476)
        Me.DropDownCountry.Items.Add(RadListDataItem477)
        Me.DropDownCountry.Items.Add(RadListDataItem478)
        Me.DropDownCountry.Items.Add(RadListDataItem479)
        Me.DropDownCountry.Items.Add(RadListDataItem480)
        Me.DropDownCountry.Items.Add(RadListDataItem481)
        Me.DropDownCountry.Items.Add(RadListDataItem482)
        Me.DropDownCountry.Items.Add(RadListDataItem483)
        Me.DropDownCountry.Items.Add(RadListDataItem484)
        Me.DropDownCountry.Items.Add(RadListDataItem485)
        Me.DropDownCountry.Items.Add(RadListDataItem486)
        Me.DropDownCountry.Items.Add(RadListDataItem487)
        Me.DropDownCountry.Items.Add(RadListDataItem488)
        Me.DropDownCountry.Items.Add(RadListDataItem489)
        Me.DropDownCountry.Items.Add(RadListDataItem490)
        Me.DropDownCountry.Items.Add(RadListDataItem491)
        Me.DropDownCountry.Items.Add(RadListDataItem492)
        Me.DropDownCountry.Items.Add(RadListDataItem493)
        Me.DropDownCountry.Items.Add(RadListDataItem494)
        Me.DropDownCountry.Items.Add(RadListDataItem495)
        Me.DropDownCountry.Items.Add(RadListDataItem496)
        Me.DropDownCountry.Items.Add(RadListDataItem497)
        Me.DropDownCountry.Items.Add(RadListDataItem498)
        Me.DropDownCountry.Items.Add(RadListDataItem499)
        Me.DropDownCountry.Items.Add(RadListDataItem500)
        Me.DropDownCountry.Items.Add(RadListDataItem501)
        Me.DropDownCountry.Items.Add(RadListDataItem502)
        Me.DropDownCountry.Items.Add(RadListDataItem503)
        Me.DropDownCountry.Items.Add(RadListDataItem504)
        Me.DropDownCountry.Items.Add(RadListDataItem505)
        Me.DropDownCountry.Items.Add(RadListDataItem506)
        Me.DropDownCountry.Items.Add(RadListDataItem507)
        Me.DropDownCountry.Items.Add(RadListDataItem508)
        Me.DropDownCountry.Items.Add(RadListDataItem509)
        Me.DropDownCountry.Items.Add(RadListDataItem510)
        Me.DropDownCountry.Items.Add(RadListDataItem511)
        Me.DropDownCountry.Items.Add(RadListDataItem512)
        Me.DropDownCountry.Items.Add(RadListDataItem513)
        Me.DropDownCountry.Items.Add(RadListDataItem514)
        Me.DropDownCountry.Items.Add(RadListDataItem515)
        Me.DropDownCountry.Items.Add(RadListDataItem516)
        Me.DropDownCountry.Items.Add(RadListDataItem517)
        Me.DropDownCountry.Items.Add(RadListDataItem518)
        Me.DropDownCountry.Items.Add(RadListDataItem519)
        Me.DropDownCountry.Items.Add(RadListDataItem520)
        Me.DropDownCountry.Items.Add(RadListDataItem521)
        Me.DropDownCountry.Items.Add(RadListDataItem522)
        Me.DropDownCountry.Items.Add(RadListDataItem523)
        Me.DropDownCountry.Items.Add(RadListDataItem524)
        Me.DropDownCountry.Items.Add(RadListDataItem525)
        Me.DropDownCountry.Items.Add(RadListDataItem526)
        Me.DropDownCountry.Items.Add(RadListDataItem527)
        Me.DropDownCountry.Items.Add(RadListDataItem528)
        Me.DropDownCountry.Items.Add(RadListDataItem529)
        Me.DropDownCountry.Items.Add(RadListDataItem530)
        Me.DropDownCountry.Items.Add(RadListDataItem531)
        Me.DropDownCountry.Items.Add(RadListDataItem532)
        Me.DropDownCountry.Items.Add(RadListDataItem533)
        Me.DropDownCountry.Items.Add(RadListDataItem534)
        Me.DropDownCountry.Items.Add(RadListDataItem535)
        Me.DropDownCountry.Items.Add(RadListDataItem536)
        Me.DropDownCountry.Items.Add(RadListDataItem537)
        Me.DropDownCountry.Items.Add(RadListDataItem538)
        Me.DropDownCountry.Items.Add(RadListDataItem539)
        Me.DropDownCountry.Items.Add(RadListDataItem540)
        Me.DropDownCountry.Items.Add(RadListDataItem541)
        Me.DropDownCountry.Items.Add(RadListDataItem542)
        Me.DropDownCountry.Items.Add(RadListDataItem543)
        Me.DropDownCountry.Items.Add(RadListDataItem544)
        Me.DropDownCountry.Items.Add(RadListDataItem545)
        Me.DropDownCountry.Items.Add(RadListDataItem546)
        Me.DropDownCountry.Items.Add(RadListDataItem547)
        Me.DropDownCountry.Items.Add(RadListDataItem548)
        Me.DropDownCountry.Items.Add(RadListDataItem549)
        Me.DropDownCountry.Items.Add(RadListDataItem550)
        Me.DropDownCountry.Items.Add(RadListDataItem551)
        Me.DropDownCountry.Items.Add(RadListDataItem552)
        Me.DropDownCountry.Items.Add(RadListDataItem553)
        Me.DropDownCountry.Items.Add(RadListDataItem554)
        Me.DropDownCountry.Items.Add(RadListDataItem555)
        Me.DropDownCountry.Items.Add(RadListDataItem556)
        Me.DropDownCountry.Items.Add(RadListDataItem557)
        Me.DropDownCountry.Items.Add(RadListDataItem558)
        Me.DropDownCountry.Items.Add(RadListDataItem559)
        Me.DropDownCountry.Items.Add(RadListDataItem560)
        Me.DropDownCountry.Items.Add(RadListDataItem561)
        Me.DropDownCountry.Items.Add(RadListDataItem562)
        Me.DropDownCountry.Items.Add(RadListDataItem563)
        Me.DropDownCountry.Items.Add(RadListDataItem564)
        Me.DropDownCountry.Items.Add(RadListDataItem565)
        Me.DropDownCountry.Items.Add(RadListDataItem566)
        Me.DropDownCountry.Items.Add(RadListDataItem567)
        Me.DropDownCountry.Items.Add(RadListDataItem568)
        Me.DropDownCountry.Items.Add(RadListDataItem569)
        Me.DropDownCountry.Items.Add(RadListDataItem570)
        Me.DropDownCountry.Items.Add(RadListDataItem571)
        Me.DropDownCountry.Items.Add(RadListDataItem572)
        Me.DropDownCountry.Items.Add(RadListDataItem573)
        Me.DropDownCountry.Items.Add(RadListDataItem574)
        Me.DropDownCountry.Items.Add(RadListDataItem575)
        Me.DropDownCountry.Items.Add(RadListDataItem576)
        Me.DropDownCountry.Items.Add(RadListDataItem577)
        Me.DropDownCountry.Items.Add(RadListDataItem578)
        Me.DropDownCountry.Items.Add(RadListDataItem579)
        Me.DropDownCountry.Items.Add(RadListDataItem580)
        Me.DropDownCountry.Items.Add(RadListDataItem581)
        Me.DropDownCountry.Items.Add(RadListDataItem582)
        Me.DropDownCountry.Items.Add(RadListDataItem583)
        Me.DropDownCountry.Items.Add(RadListDataItem584)
        Me.DropDownCountry.Items.Add(RadListDataItem585)
        resources.ApplyResources(Me.DropDownCountry, "DropDownCountry")
        Me.DropDownCountry.Name = "DropDownCountry"
        Me.DropDownCountry.ThemeName = "ControlDefault"
        '
        'DropDownTradingType
        '
        Me.DropDownTradingType.AllowShowFocusCues = True
        Me.DropDownTradingType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownTradingType.DropDownAnimationEnabled = True
        Me.DropDownTradingType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownTradingType, "DropDownTradingType")
        Me.DropDownTradingType.Name = "DropDownTradingType"
        Me.DropDownTradingType.ThemeName = "ControlDefault"
        '
        'lblTradingType
        '
        resources.ApplyResources(Me.lblTradingType, "lblTradingType")
        Me.lblTradingType.Name = "lblTradingType"
        Me.lblTradingType.ThemeName = "ControlDefault"
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ShowClearButton = True
        Me.txtAddress.ThemeName = "ControlDefault"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.ThemeName = "ControlDefault"
        '
        'txtFirstName
        '
        resources.ApplyResources(Me.txtFirstName, "txtFirstName")
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.ShowClearButton = True
        Me.txtFirstName.ThemeName = "ControlDefault"
        '
        'lblCurrencyPolicy
        '
        resources.ApplyResources(Me.lblCurrencyPolicy, "lblCurrencyPolicy")
        Me.lblCurrencyPolicy.Name = "lblCurrencyPolicy"
        Me.lblCurrencyPolicy.ThemeName = "ControlDefault"
        '
        'DropDownGenericPolicy
        '
        Me.DropDownGenericPolicy.AllowShowFocusCues = True
        Me.DropDownGenericPolicy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownGenericPolicy.DropDownAnimationEnabled = True
        Me.DropDownGenericPolicy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownGenericPolicy, "DropDownGenericPolicy")
        Me.DropDownGenericPolicy.Name = "DropDownGenericPolicy"
        Me.DropDownGenericPolicy.ThemeName = "ControlDefault"
        '
        'lblGenericPolicy
        '
        resources.ApplyResources(Me.lblGenericPolicy, "lblGenericPolicy")
        Me.lblGenericPolicy.Name = "lblGenericPolicy"
        Me.lblGenericPolicy.ThemeName = "ControlDefault"
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.lblNote.BorderVisible = True
        Me.lblNote.Controls.Add(Me.btnHideNote)
        Me.lblNote.ForeColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(28, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.lblNote.Image = My.Resources.Resources.Warning
        Me.lblNote.Name = "lblNote"
        Me.lblNote.ThemeName = "ControlDefault"
        '
        'btnHideNote
        '
        resources.ApplyResources(Me.btnHideNote, "btnHideNote")
        Me.btnHideNote.LinkColor = System.Drawing.Color.Blue
        Me.btnHideNote.Name = "btnHideNote"
        Me.btnHideNote.TabStop = True
        '
        'txtAccountID
        '
        Me.txtAccountID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAccountID.DropDownAnimationEnabled = True
        resources.ApplyResources(Me.txtAccountID, "txtAccountID")
        Me.txtAccountID.Name = "txtAccountID"
        Me.txtAccountID.ThemeName = "ControlDefault"
        '
        'btnEditClientGenericPolicies
        '
        resources.ApplyResources(Me.btnEditClientGenericPolicies, "btnEditClientGenericPolicies")
        Me.btnEditClientGenericPolicies.LinkColor = System.Drawing.Color.Blue
        Me.btnEditClientGenericPolicies.Name = "btnEditClientGenericPolicies"
        Me.btnEditClientGenericPolicies.TabStop = True
        '
        'btnEditClientCurrenciesPolicies
        '
        resources.ApplyResources(Me.btnEditClientCurrenciesPolicies, "btnEditClientCurrenciesPolicies")
        Me.btnEditClientCurrenciesPolicies.LinkColor = System.Drawing.Color.Blue
        Me.btnEditClientCurrenciesPolicies.Name = "btnEditClientCurrenciesPolicies"
        Me.btnEditClientCurrenciesPolicies.TabStop = True
        '
        'grpDealerInfo
        '
        Me.grpDealerInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpDealerInfo.Controls.Add(Me.DropDownDealerCurPolicy)
        Me.grpDealerInfo.Controls.Add(Me.lblDealerCurPolicy)
        Me.grpDealerInfo.Controls.Add(Me.DropDownDealerGenPolicy)
        Me.grpDealerInfo.Controls.Add(Me.lblDealerGenericPolicy)
        Me.grpDealerInfo.Controls.Add(Me.txtDealerPassword)
        Me.grpDealerInfo.Controls.Add(Me.lblDealerPassword)
        Me.grpDealerInfo.Controls.Add(Me.txtDealerUsername)
        Me.grpDealerInfo.Controls.Add(Me.lblDealerUsername)
        resources.ApplyResources(Me.grpDealerInfo, "grpDealerInfo")
        Me.grpDealerInfo.Name = "grpDealerInfo"
        Me.grpDealerInfo.ThemeName = "ControlDefault"
        '
        'DropDownDealerCurPolicy
        '
        Me.DropDownDealerCurPolicy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownDealerCurPolicy.DropDownAnimationEnabled = True
        Me.DropDownDealerCurPolicy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownDealerCurPolicy, "DropDownDealerCurPolicy")
        Me.DropDownDealerCurPolicy.Name = "DropDownDealerCurPolicy"
        Me.DropDownDealerCurPolicy.ThemeName = "ControlDefault"
        '
        'lblDealerCurPolicy
        '
        resources.ApplyResources(Me.lblDealerCurPolicy, "lblDealerCurPolicy")
        Me.lblDealerCurPolicy.Name = "lblDealerCurPolicy"
        Me.lblDealerCurPolicy.ThemeName = "ControlDefault"
        '
        'DropDownDealerGenPolicy
        '
        Me.DropDownDealerGenPolicy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownDealerGenPolicy.DropDownAnimationEnabled = True
        Me.DropDownDealerGenPolicy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownDealerGenPolicy, "DropDownDealerGenPolicy")
        Me.DropDownDealerGenPolicy.Name = "DropDownDealerGenPolicy"
        Me.DropDownDealerGenPolicy.ThemeName = "ControlDefault"
        '
        'lblDealerGenericPolicy
        '
        resources.ApplyResources(Me.lblDealerGenericPolicy, "lblDealerGenericPolicy")
        Me.lblDealerGenericPolicy.Name = "lblDealerGenericPolicy"
        Me.lblDealerGenericPolicy.ThemeName = "ControlDefault"
        '
        'txtDealerPassword
        '
        resources.ApplyResources(Me.txtDealerPassword, "txtDealerPassword")
        Me.txtDealerPassword.Name = "txtDealerPassword"
        Me.txtDealerPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDealerPassword.ShowClearButton = True
        Me.txtDealerPassword.ThemeName = "ControlDefault"
        '
        'lblDealerPassword
        '
        resources.ApplyResources(Me.lblDealerPassword, "lblDealerPassword")
        Me.lblDealerPassword.Name = "lblDealerPassword"
        Me.lblDealerPassword.ThemeName = "ControlDefault"
        '
        'txtDealerUsername
        '
        resources.ApplyResources(Me.txtDealerUsername, "txtDealerUsername")
        Me.txtDealerUsername.Name = "txtDealerUsername"
        Me.txtDealerUsername.ShowClearButton = True
        Me.txtDealerUsername.ThemeName = "ControlDefault"
        '
        'lblDealerUsername
        '
        resources.ApplyResources(Me.lblDealerUsername, "lblDealerUsername")
        Me.lblDealerUsername.Name = "lblDealerUsername"
        Me.lblDealerUsername.ThemeName = "ControlDefault"
        '
        'chkIsMultiSession
        '
        resources.ApplyResources(Me.chkIsMultiSession, "chkIsMultiSession")
        Me.chkIsMultiSession.Name = "chkIsMultiSession"
        Me.chkIsMultiSession.ThemeName = "ControlDefault"
        '
        'btnEditRoboPolicies
        '
        resources.ApplyResources(Me.btnEditRoboPolicies, "btnEditRoboPolicies")
        Me.btnEditRoboPolicies.LinkColor = System.Drawing.Color.Blue
        Me.btnEditRoboPolicies.Name = "btnEditRoboPolicies"
        Me.btnEditRoboPolicies.TabStop = True
        '
        'lblRoboPolicy
        '
        resources.ApplyResources(Me.lblRoboPolicy, "lblRoboPolicy")
        Me.lblRoboPolicy.Name = "lblRoboPolicy"
        Me.lblRoboPolicy.ThemeName = "ControlDefault"
        '
        'txtBlockTrade
        '
        resources.ApplyResources(Me.txtBlockTrade, "txtBlockTrade")
        Me.txtBlockTrade.Name = "txtBlockTrade"
        Me.txtBlockTrade.ShowClearButton = True
        Me.txtBlockTrade.ThemeName = "ControlDefault"
        '
        'lblBlockTrade
        '
        resources.ApplyResources(Me.lblBlockTrade, "lblBlockTrade")
        Me.lblBlockTrade.Name = "lblBlockTrade"
        Me.lblBlockTrade.ThemeName = "ControlDefault"
        '
        'chkValidateMoneyBeforeEntry
        '
        resources.ApplyResources(Me.chkValidateMoneyBeforeEntry, "chkValidateMoneyBeforeEntry")
        Me.chkValidateMoneyBeforeEntry.Name = "chkValidateMoneyBeforeEntry"
        Me.chkValidateMoneyBeforeEntry.ThemeName = "ControlDefault"
        Me.ToolTip1.SetToolTip(Me.chkValidateMoneyBeforeEntry, resources.GetString("chkValidateMoneyBeforeEntry.ToolTip"))
        '
        'chkValidateMoneyBeforeClose
        '
        resources.ApplyResources(Me.chkValidateMoneyBeforeClose, "chkValidateMoneyBeforeClose")
        Me.chkValidateMoneyBeforeClose.Name = "chkValidateMoneyBeforeClose"
        Me.chkValidateMoneyBeforeClose.ThemeName = "ControlDefault"
        Me.ToolTip1.SetToolTip(Me.chkValidateMoneyBeforeClose, resources.GetString("chkValidateMoneyBeforeClose.ToolTip"))
        '
        'txtPercentage4
        '
        resources.ApplyResources(Me.txtPercentage4, "txtPercentage4")
        Me.txtPercentage4.Name = "txtPercentage4"
        Me.txtPercentage4.ShowClearButton = True
        Me.txtPercentage4.ThemeName = "ControlDefault"
        '
        'lblPercentage4
        '
        resources.ApplyResources(Me.lblPercentage4, "lblPercentage4")
        Me.lblPercentage4.Name = "lblPercentage4"
        Me.lblPercentage4.ThemeName = "ControlDefault"
        '
        'txtPercentage3
        '
        resources.ApplyResources(Me.txtPercentage3, "txtPercentage3")
        Me.txtPercentage3.Name = "txtPercentage3"
        Me.txtPercentage3.ShowClearButton = True
        Me.txtPercentage3.ThemeName = "ControlDefault"
        '
        'lblPercentage3
        '
        resources.ApplyResources(Me.lblPercentage3, "lblPercentage3")
        Me.lblPercentage3.Name = "lblPercentage3"
        Me.lblPercentage3.ThemeName = "ControlDefault"
        '
        'txtPercentage2
        '
        resources.ApplyResources(Me.txtPercentage2, "txtPercentage2")
        Me.txtPercentage2.Name = "txtPercentage2"
        Me.txtPercentage2.ShowClearButton = True
        Me.txtPercentage2.ThemeName = "ControlDefault"
        '
        'txtPercentage1
        '
        resources.ApplyResources(Me.txtPercentage1, "txtPercentage1")
        Me.txtPercentage1.Name = "txtPercentage1"
        Me.txtPercentage1.ShowClearButton = True
        Me.txtPercentage1.ThemeName = "ControlDefault"
        '
        'lblPercentage1
        '
        resources.ApplyResources(Me.lblPercentage1, "lblPercentage1")
        Me.lblPercentage1.Name = "lblPercentage1"
        Me.lblPercentage1.ThemeName = "ControlDefault"
        '
        'lblPercentage2
        '
        resources.ApplyResources(Me.lblPercentage2, "lblPercentage2")
        Me.lblPercentage2.Name = "lblPercentage2"
        Me.lblPercentage2.ThemeName = "ControlDefault"
        '
        'chk2FA
        '
        resources.ApplyResources(Me.chk2FA, "chk2FA")
        Me.chk2FA.Name = "chk2FA"
        Me.chk2FA.ThemeName = "ControlDefault"
        Me.ToolTip1.SetToolTip(Me.chk2FA, resources.GetString("chk2FA.ToolTip"))
        '
        'chkClientExecution
        '
        resources.ApplyResources(Me.chkClientExecution, "chkClientExecution")
        Me.chkClientExecution.Name = "chkClientExecution"
        Me.chkClientExecution.ThemeName = "ControlDefault"
        '
        'chkCanTransferMoney
        '
        resources.ApplyResources(Me.chkCanTransferMoney, "chkCanTransferMoney")
        Me.chkCanTransferMoney.Name = "chkCanTransferMoney"
        Me.chkCanTransferMoney.ThemeName = "ControlDefault"
        '
        'txtSecondPassword
        '
        resources.ApplyResources(Me.txtSecondPassword, "txtSecondPassword")
        Me.txtSecondPassword.Name = "txtSecondPassword"
        Me.txtSecondPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSecondPassword.ShowClearButton = True
        Me.txtSecondPassword.ThemeName = "ControlDefault"
        '
        'lblSecondPass
        '
        resources.ApplyResources(Me.lblSecondPass, "lblSecondPass")
        Me.lblSecondPass.Name = "lblSecondPass"
        Me.lblSecondPass.ThemeName = "ControlDefault"
        '
        'FPCheckboxes
        '
        resources.ApplyResources(Me.FPCheckboxes, "FPCheckboxes")
        Me.FPCheckboxes.Controls.Add(Me.chkLocked)
        Me.FPCheckboxes.Controls.Add(Me.chkIgnoreLiq)
        Me.FPCheckboxes.Controls.Add(Me.chkForceChangePW)
        Me.FPCheckboxes.Controls.Add(Me.chkDemo)
        Me.FPCheckboxes.Controls.Add(Me.chkOffice)
        Me.FPCheckboxes.Controls.Add(Me.chkIsMultiSession)
        Me.FPCheckboxes.Controls.Add(Me.chkValidateMoneyBeforeEntry)
        Me.FPCheckboxes.Controls.Add(Me.chkValidateMoneyBeforeClose)
        Me.FPCheckboxes.Controls.Add(Me.chkClientExecution)
        Me.FPCheckboxes.Controls.Add(Me.chkCanTransferMoney)
        Me.FPCheckboxes.Controls.Add(Me.chkCanTransferPosition)
        Me.FPCheckboxes.Controls.Add(Me.chkCloseOnly)
        Me.FPCheckboxes.Controls.Add(Me.chkNoSellAtLoss)
        Me.FPCheckboxes.Controls.Add(Me.chkEnableCashDelivery)
        Me.FPCheckboxes.Controls.Add(Me.chkEnableEntryOrders)
        Me.FPCheckboxes.Controls.Add(Me.chkIgnoreBlockTradeIfInLoss)
        Me.FPCheckboxes.Controls.Add(Me.chkSendEmail)
        Me.FPCheckboxes.Controls.Add(Me.chk2FA)
        Me.FPCheckboxes.Controls.Add(Me.chkIsVerified)
        Me.FPCheckboxes.Name = "FPCheckboxes"
        '
        'chkCanTransferPosition
        '
        resources.ApplyResources(Me.chkCanTransferPosition, "chkCanTransferPosition")
        Me.chkCanTransferPosition.Name = "chkCanTransferPosition"
        Me.chkCanTransferPosition.ThemeName = "ControlDefault"
        '
        'chkCloseOnly
        '
        resources.ApplyResources(Me.chkCloseOnly, "chkCloseOnly")
        Me.chkCloseOnly.Name = "chkCloseOnly"
        Me.chkCloseOnly.ThemeName = "ControlDefault"
        '
        'chkNoSellAtLoss
        '
        resources.ApplyResources(Me.chkNoSellAtLoss, "chkNoSellAtLoss")
        Me.chkNoSellAtLoss.Name = "chkNoSellAtLoss"
        Me.chkNoSellAtLoss.ThemeName = "ControlDefault"
        '
        'chkEnableCashDelivery
        '
        resources.ApplyResources(Me.chkEnableCashDelivery, "chkEnableCashDelivery")
        Me.chkEnableCashDelivery.Name = "chkEnableCashDelivery"
        Me.chkEnableCashDelivery.ThemeName = "ControlDefault"
        '
        'chkEnableEntryOrders
        '
        resources.ApplyResources(Me.chkEnableEntryOrders, "chkEnableEntryOrders")
        Me.chkEnableEntryOrders.Name = "chkEnableEntryOrders"
        Me.chkEnableEntryOrders.ThemeName = "ControlDefault"
        '
        'chkIgnoreBlockTradeIfInLoss
        '
        resources.ApplyResources(Me.chkIgnoreBlockTradeIfInLoss, "chkIgnoreBlockTradeIfInLoss")
        Me.chkIgnoreBlockTradeIfInLoss.Name = "chkIgnoreBlockTradeIfInLoss"
        Me.chkIgnoreBlockTradeIfInLoss.ThemeName = "ControlDefault"
        '
        'chkSendEmail
        '
        resources.ApplyResources(Me.chkSendEmail, "chkSendEmail")
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.ThemeName = "ControlDefault"
        '
        'DropDownCurrencyPolicy
        '
        Me.DropDownCurrencyPolicy.AssociatedControl = Me.CurrencyPolicyContainer
        Me.DropDownCurrencyPolicy.Controls.Add(Me.CurrencyPolicyContainer)
        resources.ApplyResources(Me.DropDownCurrencyPolicy, "DropDownCurrencyPolicy")
        Me.DropDownCurrencyPolicy.Name = "DropDownCurrencyPolicy"
        Me.DropDownCurrencyPolicy.ShowTextBox = False
        '
        'DropDownRoboPolicy
        '
        Me.DropDownRoboPolicy.AssociatedControl = Me.RoboContainer
        Me.DropDownRoboPolicy.Controls.Add(Me.RoboContainer)
        resources.ApplyResources(Me.DropDownRoboPolicy, "DropDownRoboPolicy")
        Me.DropDownRoboPolicy.Name = "DropDownRoboPolicy"
        Me.DropDownRoboPolicy.ShowTextBox = False
        '
        'txtScriptSign
        '
        resources.ApplyResources(Me.txtScriptSign, "txtScriptSign")
        Me.txtScriptSign.Name = "txtScriptSign"
        Me.txtScriptSign.ShowClearButton = True
        Me.txtScriptSign.ThemeName = "ControlDefault"
        '
        'lblScriptSign
        '
        resources.ApplyResources(Me.lblScriptSign, "lblScriptSign")
        Me.lblScriptSign.Name = "lblScriptSign"
        Me.lblScriptSign.ThemeName = "ControlDefault"
        '
        'lblLoanPercentage
        '
        resources.ApplyResources(Me.lblLoanPercentage, "lblLoanPercentage")
        Me.lblLoanPercentage.Name = "lblLoanPercentage"
        Me.lblLoanPercentage.ThemeName = "ControlDefault"
        '
        'txtLoanPercentage
        '
        resources.ApplyResources(Me.txtLoanPercentage, "txtLoanPercentage")
        Me.txtLoanPercentage.Name = "txtLoanPercentage"
        Me.txtLoanPercentage.ShowClearButton = True
        Me.txtLoanPercentage.ThemeName = "ControlDefault"
        '
        'lblAccountPrefix
        '
        resources.ApplyResources(Me.lblAccountPrefix, "lblAccountPrefix")
        Me.lblAccountPrefix.Name = "lblAccountPrefix"
        Me.lblAccountPrefix.ThemeName = "ControlDefault"
        '
        'txtAccountPrefix
        '
        resources.ApplyResources(Me.txtAccountPrefix, "txtAccountPrefix")
        Me.txtAccountPrefix.Name = "txtAccountPrefix"
        Me.txtAccountPrefix.ShowClearButton = True
        Me.txtAccountPrefix.ThemeName = "ControlDefault"
        '
        'PageViewControls
        '
        Me.PageViewControls.Controls.Add(Me.PageMandatory)
        Me.PageViewControls.Controls.Add(Me.PageAccountInfo)
        Me.PageViewControls.Controls.Add(Me.PagePolicies)
        Me.PageViewControls.Controls.Add(Me.PagePercentages)
        Me.PageViewControls.Controls.Add(Me.PageYesNo)
        Me.PageViewControls.Controls.Add(Me.PageContactInfo)
        Me.PageViewControls.Controls.Add(Me.PageOthers)
        resources.ApplyResources(Me.PageViewControls, "PageViewControls")
        Me.PageViewControls.Name = "PageViewControls"
        Me.PageViewControls.SelectedPage = Me.PageMandatory
        CType(Me.PageViewControls.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = Telerik.WinControls.UI.StripViewButtons.None
        '
        'PageMandatory
        '
        Me.PageMandatory.Controls.Add(Me.chkMandatoryIsVerified)
        Me.PageMandatory.Controls.Add(Me.chkMandatorySendEmail)
        Me.PageMandatory.Controls.Add(Me.txtMandatoryUsername)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryUsername)
        Me.PageMandatory.Controls.Add(Me.txtMandatoryPassword)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryPassword)
        Me.PageMandatory.Controls.Add(Me.DropDownMandatoryCountry)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryCountry)
        Me.PageMandatory.Controls.Add(Me.DropDownMandatoryGenPolicy)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryGenPolicy)
        Me.PageMandatory.Controls.Add(Me.DropDownMandatoryScriptsPolicy)
        Me.PageMandatory.Controls.Add(Me.btnMandatoryEditGenPolicy)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryScriptsPolicy)
        Me.PageMandatory.Controls.Add(Me.btnMandatoryEditScriptsPolicy)
        Me.PageMandatory.Controls.Add(Me.lblMandatoryFirstName)
        Me.PageMandatory.Controls.Add(Me.txtMandatoryFirstName)
        Me.PageMandatory.ItemSize = New System.Drawing.SizeF(102.0!, 28.0!)
        resources.ApplyResources(Me.PageMandatory, "PageMandatory")
        Me.PageMandatory.Name = "PageMandatory"
        '
        'chkMandatorySendEmail
        '
        resources.ApplyResources(Me.chkMandatorySendEmail, "chkMandatorySendEmail")
        Me.chkMandatorySendEmail.Name = "chkMandatorySendEmail"
        Me.chkMandatorySendEmail.ThemeName = "ControlDefault"
        '
        'txtMandatoryUsername
        '
        resources.ApplyResources(Me.txtMandatoryUsername, "txtMandatoryUsername")
        Me.txtMandatoryUsername.Name = "txtMandatoryUsername"
        Me.txtMandatoryUsername.ShowClearButton = True
        Me.txtMandatoryUsername.ThemeName = "ControlDefault"
        '
        'lblMandatoryUsername
        '
        resources.ApplyResources(Me.lblMandatoryUsername, "lblMandatoryUsername")
        Me.lblMandatoryUsername.Name = "lblMandatoryUsername"
        Me.lblMandatoryUsername.ThemeName = "ControlDefault"
        '
        'txtMandatoryPassword
        '
        resources.ApplyResources(Me.txtMandatoryPassword, "txtMandatoryPassword")
        Me.txtMandatoryPassword.Name = "txtMandatoryPassword"
        Me.txtMandatoryPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMandatoryPassword.ShowClearButton = True
        Me.txtMandatoryPassword.ThemeName = "ControlDefault"
        '
        'lblMandatoryPassword
        '
        resources.ApplyResources(Me.lblMandatoryPassword, "lblMandatoryPassword")
        Me.lblMandatoryPassword.Name = "lblMandatoryPassword"
        Me.lblMandatoryPassword.ThemeName = "ControlDefault"
        '
        'DropDownMandatoryCountry
        '
        Me.DropDownMandatoryCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownMandatoryCountry.DropDownAnimationEnabled = True
        resources.ApplyResources(RadListDataItem1, "RadListDataItem1")
        resources.ApplyResources(RadListDataItem2, "RadListDataItem2")
        resources.ApplyResources(RadListDataItem3, "RadListDataItem3")
        resources.ApplyResources(RadListDataItem4, "RadListDataItem4")
        resources.ApplyResources(RadListDataItem5, "RadListDataItem5")
        resources.ApplyResources(RadListDataItem6, "RadListDataItem6")
        resources.ApplyResources(RadListDataItem7, "RadListDataItem7")
        resources.ApplyResources(RadListDataItem8, "RadListDataItem8")
        resources.ApplyResources(RadListDataItem9, "RadListDataItem9")
        resources.ApplyResources(RadListDataItem10, "RadListDataItem10")
        resources.ApplyResources(RadListDataItem11, "RadListDataItem11")
        resources.ApplyResources(RadListDataItem12, "RadListDataItem12")
        resources.ApplyResources(RadListDataItem13, "RadListDataItem13")
        resources.ApplyResources(RadListDataItem14, "RadListDataItem14")
        resources.ApplyResources(RadListDataItem15, "RadListDataItem15")
        resources.ApplyResources(RadListDataItem16, "RadListDataItem16")
        resources.ApplyResources(RadListDataItem17, "RadListDataItem17")
        resources.ApplyResources(RadListDataItem18, "RadListDataItem18")
        resources.ApplyResources(RadListDataItem19, "RadListDataItem19")
        resources.ApplyResources(RadListDataItem20, "RadListDataItem20")
        resources.ApplyResources(RadListDataItem21, "RadListDataItem21")
        resources.ApplyResources(RadListDataItem22, "RadListDataItem22")
        resources.ApplyResources(RadListDataItem23, "RadListDataItem23")
        resources.ApplyResources(RadListDataItem24, "RadListDataItem24")
        resources.ApplyResources(RadListDataItem25, "RadListDataItem25")
        resources.ApplyResources(RadListDataItem26, "RadListDataItem26")
        resources.ApplyResources(RadListDataItem27, "RadListDataItem27")
        resources.ApplyResources(RadListDataItem28, "RadListDataItem28")
        resources.ApplyResources(RadListDataItem29, "RadListDataItem29")
        resources.ApplyResources(RadListDataItem30, "RadListDataItem30")
        resources.ApplyResources(RadListDataItem31, "RadListDataItem31")
        resources.ApplyResources(RadListDataItem32, "RadListDataItem32")
        resources.ApplyResources(RadListDataItem33, "RadListDataItem33")
        resources.ApplyResources(RadListDataItem34, "RadListDataItem34")
        resources.ApplyResources(RadListDataItem35, "RadListDataItem35")
        resources.ApplyResources(RadListDataItem36, "RadListDataItem36")
        resources.ApplyResources(RadListDataItem37, "RadListDataItem37")
        resources.ApplyResources(RadListDataItem38, "RadListDataItem38")
        resources.ApplyResources(RadListDataItem39, "RadListDataItem39")
        resources.ApplyResources(RadListDataItem40, "RadListDataItem40")
        resources.ApplyResources(RadListDataItem41, "RadListDataItem41")
        resources.ApplyResources(RadListDataItem42, "RadListDataItem42")
        resources.ApplyResources(RadListDataItem43, "RadListDataItem43")
        resources.ApplyResources(RadListDataItem44, "RadListDataItem44")
        resources.ApplyResources(RadListDataItem45, "RadListDataItem45")
        resources.ApplyResources(RadListDataItem46, "RadListDataItem46")
        resources.ApplyResources(RadListDataItem47, "RadListDataItem47")
        resources.ApplyResources(RadListDataItem48, "RadListDataItem48")
        resources.ApplyResources(RadListDataItem49, "RadListDataItem49")
        resources.ApplyResources(RadListDataItem50, "RadListDataItem50")
        resources.ApplyResources(RadListDataItem51, "RadListDataItem51")
        resources.ApplyResources(RadListDataItem52, "RadListDataItem52")
        resources.ApplyResources(RadListDataItem53, "RadListDataItem53")
        resources.ApplyResources(RadListDataItem54, "RadListDataItem54")
        resources.ApplyResources(RadListDataItem55, "RadListDataItem55")
        resources.ApplyResources(RadListDataItem56, "RadListDataItem56")
        resources.ApplyResources(RadListDataItem57, "RadListDataItem57")
        resources.ApplyResources(RadListDataItem58, "RadListDataItem58")
        resources.ApplyResources(RadListDataItem59, "RadListDataItem59")
        resources.ApplyResources(RadListDataItem60, "RadListDataItem60")
        resources.ApplyResources(RadListDataItem61, "RadListDataItem61")
        resources.ApplyResources(RadListDataItem62, "RadListDataItem62")
        resources.ApplyResources(RadListDataItem63, "RadListDataItem63")
        resources.ApplyResources(RadListDataItem64, "RadListDataItem64")
        resources.ApplyResources(RadListDataItem65, "RadListDataItem65")
        resources.ApplyResources(RadListDataItem66, "RadListDataItem66")
        resources.ApplyResources(RadListDataItem67, "RadListDataItem67")
        resources.ApplyResources(RadListDataItem68, "RadListDataItem68")
        resources.ApplyResources(RadListDataItem69, "RadListDataItem69")
        resources.ApplyResources(RadListDataItem70, "RadListDataItem70")
        resources.ApplyResources(RadListDataItem71, "RadListDataItem71")
        resources.ApplyResources(RadListDataItem72, "RadListDataItem72")
        resources.ApplyResources(RadListDataItem73, "RadListDataItem73")
        resources.ApplyResources(RadListDataItem74, "RadListDataItem74")
        resources.ApplyResources(RadListDataItem75, "RadListDataItem75")
        resources.ApplyResources(RadListDataItem76, "RadListDataItem76")
        resources.ApplyResources(RadListDataItem77, "RadListDataItem77")
        resources.ApplyResources(RadListDataItem78, "RadListDataItem78")
        resources.ApplyResources(RadListDataItem79, "RadListDataItem79")
        resources.ApplyResources(RadListDataItem80, "RadListDataItem80")
        resources.ApplyResources(RadListDataItem81, "RadListDataItem81")
        resources.ApplyResources(RadListDataItem82, "RadListDataItem82")
        resources.ApplyResources(RadListDataItem83, "RadListDataItem83")
        resources.ApplyResources(RadListDataItem84, "RadListDataItem84")
        resources.ApplyResources(RadListDataItem85, "RadListDataItem85")
        resources.ApplyResources(RadListDataItem86, "RadListDataItem86")
        resources.ApplyResources(RadListDataItem87, "RadListDataItem87")
        resources.ApplyResources(RadListDataItem88, "RadListDataItem88")
        resources.ApplyResources(RadListDataItem89, "RadListDataItem89")
        resources.ApplyResources(RadListDataItem90, "RadListDataItem90")
        resources.ApplyResources(RadListDataItem91, "RadListDataItem91")
        resources.ApplyResources(RadListDataItem92, "RadListDataItem92")
        resources.ApplyResources(RadListDataItem93, "RadListDataItem93")
        resources.ApplyResources(RadListDataItem94, "RadListDataItem94")
        resources.ApplyResources(RadListDataItem95, "RadListDataItem95")
        resources.ApplyResources(RadListDataItem96, "RadListDataItem96")
        resources.ApplyResources(RadListDataItem97, "RadListDataItem97")
        resources.ApplyResources(RadListDataItem98, "RadListDataItem98")
        resources.ApplyResources(RadListDataItem99, "RadListDataItem99")
        resources.ApplyResources(RadListDataItem100, "RadListDataItem100")
        resources.ApplyResources(RadListDataItem101, "RadListDataItem101")
        resources.ApplyResources(RadListDataItem102, "RadListDataItem102")
        resources.ApplyResources(RadListDataItem103, "RadListDataItem103")
        resources.ApplyResources(RadListDataItem104, "RadListDataItem104")
        resources.ApplyResources(RadListDataItem105, "RadListDataItem105")
        resources.ApplyResources(RadListDataItem106, "RadListDataItem106")
        resources.ApplyResources(RadListDataItem107, "RadListDataItem107")
        resources.ApplyResources(RadListDataItem108, "RadListDataItem108")
        resources.ApplyResources(RadListDataItem109, "RadListDataItem109")
        resources.ApplyResources(RadListDataItem110, "RadListDataItem110")
        resources.ApplyResources(RadListDataItem111, "RadListDataItem111")
        resources.ApplyResources(RadListDataItem112, "RadListDataItem112")
        resources.ApplyResources(RadListDataItem113, "RadListDataItem113")
        resources.ApplyResources(RadListDataItem114, "RadListDataItem114")
        resources.ApplyResources(RadListDataItem115, "RadListDataItem115")
        resources.ApplyResources(RadListDataItem116, "RadListDataItem116")
        resources.ApplyResources(RadListDataItem117, "RadListDataItem117")
        resources.ApplyResources(RadListDataItem118, "RadListDataItem118")
        resources.ApplyResources(RadListDataItem119, "RadListDataItem119")
        resources.ApplyResources(RadListDataItem120, "RadListDataItem120")
        resources.ApplyResources(RadListDataItem121, "RadListDataItem121")
        resources.ApplyResources(RadListDataItem122, "RadListDataItem122")
        resources.ApplyResources(RadListDataItem123, "RadListDataItem123")
        resources.ApplyResources(RadListDataItem124, "RadListDataItem124")
        resources.ApplyResources(RadListDataItem125, "RadListDataItem125")
        resources.ApplyResources(RadListDataItem126, "RadListDataItem126")
        resources.ApplyResources(RadListDataItem127, "RadListDataItem127")
        resources.ApplyResources(RadListDataItem128, "RadListDataItem128")
        resources.ApplyResources(RadListDataItem129, "RadListDataItem129")
        resources.ApplyResources(RadListDataItem130, "RadListDataItem130")
        resources.ApplyResources(RadListDataItem131, "RadListDataItem131")
        resources.ApplyResources(RadListDataItem132, "RadListDataItem132")
        resources.ApplyResources(RadListDataItem133, "RadListDataItem133")
        resources.ApplyResources(RadListDataItem134, "RadListDataItem134")
        resources.ApplyResources(RadListDataItem135, "RadListDataItem135")
        resources.ApplyResources(RadListDataItem136, "RadListDataItem136")
        resources.ApplyResources(RadListDataItem137, "RadListDataItem137")
        resources.ApplyResources(RadListDataItem138, "RadListDataItem138")
        resources.ApplyResources(RadListDataItem139, "RadListDataItem139")
        resources.ApplyResources(RadListDataItem140, "RadListDataItem140")
        resources.ApplyResources(RadListDataItem141, "RadListDataItem141")
        resources.ApplyResources(RadListDataItem142, "RadListDataItem142")
        resources.ApplyResources(RadListDataItem143, "RadListDataItem143")
        resources.ApplyResources(RadListDataItem144, "RadListDataItem144")
        resources.ApplyResources(RadListDataItem145, "RadListDataItem145")
        resources.ApplyResources(RadListDataItem146, "RadListDataItem146")
        resources.ApplyResources(RadListDataItem147, "RadListDataItem147")
        resources.ApplyResources(RadListDataItem148, "RadListDataItem148")
        resources.ApplyResources(RadListDataItem149, "RadListDataItem149")
        resources.ApplyResources(RadListDataItem150, "RadListDataItem150")
        resources.ApplyResources(RadListDataItem151, "RadListDataItem151")
        resources.ApplyResources(RadListDataItem152, "RadListDataItem152")
        resources.ApplyResources(RadListDataItem153, "RadListDataItem153")
        resources.ApplyResources(RadListDataItem154, "RadListDataItem154")
        resources.ApplyResources(RadListDataItem155, "RadListDataItem155")
        resources.ApplyResources(RadListDataItem156, "RadListDataItem156")
        resources.ApplyResources(RadListDataItem157, "RadListDataItem157")
        resources.ApplyResources(RadListDataItem158, "RadListDataItem158")
        resources.ApplyResources(RadListDataItem159, "RadListDataItem159")
        resources.ApplyResources(RadListDataItem160, "RadListDataItem160")
        resources.ApplyResources(RadListDataItem161, "RadListDataItem161")
        resources.ApplyResources(RadListDataItem162, "RadListDataItem162")
        resources.ApplyResources(RadListDataItem163, "RadListDataItem163")
        resources.ApplyResources(RadListDataItem164, "RadListDataItem164")
        resources.ApplyResources(RadListDataItem165, "RadListDataItem165")
        resources.ApplyResources(RadListDataItem166, "RadListDataItem166")
        resources.ApplyResources(RadListDataItem167, "RadListDataItem167")
        resources.ApplyResources(RadListDataItem168, "RadListDataItem168")
        resources.ApplyResources(RadListDataItem169, "RadListDataItem169")
        resources.ApplyResources(RadListDataItem170, "RadListDataItem170")
        resources.ApplyResources(RadListDataItem171, "RadListDataItem171")
        resources.ApplyResources(RadListDataItem172, "RadListDataItem172")
        resources.ApplyResources(RadListDataItem173, "RadListDataItem173")
        resources.ApplyResources(RadListDataItem174, "RadListDataItem174")
        resources.ApplyResources(RadListDataItem175, "RadListDataItem175")
        resources.ApplyResources(RadListDataItem176, "RadListDataItem176")
        resources.ApplyResources(RadListDataItem177, "RadListDataItem177")
        resources.ApplyResources(RadListDataItem178, "RadListDataItem178")
        resources.ApplyResources(RadListDataItem179, "RadListDataItem179")
        resources.ApplyResources(RadListDataItem180, "RadListDataItem180")
        resources.ApplyResources(RadListDataItem181, "RadListDataItem181")
        resources.ApplyResources(RadListDataItem182, "RadListDataItem182")
        resources.ApplyResources(RadListDataItem183, "RadListDataItem183")
        resources.ApplyResources(RadListDataItem184, "RadListDataItem184")
        resources.ApplyResources(RadListDataItem185, "RadListDataItem185")
        resources.ApplyResources(RadListDataItem186, "RadListDataItem186")
        resources.ApplyResources(RadListDataItem187, "RadListDataItem187")
        resources.ApplyResources(RadListDataItem188, "RadListDataItem188")
        resources.ApplyResources(RadListDataItem189, "RadListDataItem189")
        resources.ApplyResources(RadListDataItem190, "RadListDataItem190")
        resources.ApplyResources(RadListDataItem191, "RadListDataItem191")
        resources.ApplyResources(RadListDataItem192, "RadListDataItem192")
        resources.ApplyResources(RadListDataItem193, "RadListDataItem193")
        resources.ApplyResources(RadListDataItem194, "RadListDataItem194")
        resources.ApplyResources(RadListDataItem195, "RadListDataItem195")
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem1)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem2)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem3)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem4)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem5)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem6)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem7)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem8)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem9)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem10)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem11)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem12)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem13)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem14)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem15)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem16)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem17)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem18)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem19)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem20)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem21)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem22)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem23)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem24)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem25)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem26)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem27)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem28)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem29)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem30)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem31)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem32)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem33)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem34)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem35)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem36)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem37)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem38)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem39)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem40)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem41)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem42)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem43)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem44)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem45)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem46)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem47)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem48)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem49)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem50)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem51)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem52)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem53)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem54)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem55)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem56)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem57)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem58)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem59)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem60)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem61)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem62)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem63)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem64)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem65)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem66)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem67)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem68)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem69)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem70)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem71)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem72)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem73)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem74)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem75)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem76)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem77)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem78)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem79)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem80)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem81)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem82)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem83)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem84)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem85)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem86)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem87)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem88)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem89)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem90)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem91)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem92)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem93)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem94)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem95)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem96)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem97)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem98)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem99)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem100)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem101)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem102)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem103)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem104)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem105)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem106)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem107)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem108)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem109)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem110)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem111)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem112)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem113)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem114)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem115)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem116)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem117)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem118)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem119)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem120)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem121)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem122)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem123)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem124)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem125)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem126)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem127)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem128)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem129)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem130)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem131)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem132)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem133)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem134)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem135)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem136)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem137)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem138)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem139)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem140)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem141)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem142)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem143)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem144)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem145)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem146)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem147)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem148)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem149)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem150)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem151)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem152)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem153)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem154)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem155)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem156)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem157)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem158)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem159)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem160)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem161)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem162)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem163)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem164)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem165)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem166)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem167)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem168)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem169)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem170)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem171)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem172)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem173)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem174)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem175)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem176)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem177)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem178)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem179)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem180)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem181)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem182)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem183)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem184)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem185)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem186)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem187)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem188)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem189)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem190)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem191)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem192)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem193)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem194)
        Me.DropDownMandatoryCountry.Items.Add(RadListDataItem195)
        resources.ApplyResources(Me.DropDownMandatoryCountry, "DropDownMandatoryCountry")
        Me.DropDownMandatoryCountry.Name = "DropDownMandatoryCountry"
        Me.DropDownMandatoryCountry.ThemeName = "ControlDefault"
        '
        'lblMandatoryCountry
        '
        resources.ApplyResources(Me.lblMandatoryCountry, "lblMandatoryCountry")
        Me.lblMandatoryCountry.Name = "lblMandatoryCountry"
        Me.lblMandatoryCountry.ThemeName = "ControlDefault"
        '
        'DropDownMandatoryGenPolicy
        '
        Me.DropDownMandatoryGenPolicy.AllowShowFocusCues = True
        Me.DropDownMandatoryGenPolicy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownMandatoryGenPolicy.DropDownAnimationEnabled = True
        Me.DropDownMandatoryGenPolicy.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        resources.ApplyResources(Me.DropDownMandatoryGenPolicy, "DropDownMandatoryGenPolicy")
        Me.DropDownMandatoryGenPolicy.Name = "DropDownMandatoryGenPolicy"
        Me.DropDownMandatoryGenPolicy.ThemeName = "ControlDefault"
        '
        'lblMandatoryGenPolicy
        '
        resources.ApplyResources(Me.lblMandatoryGenPolicy, "lblMandatoryGenPolicy")
        Me.lblMandatoryGenPolicy.Name = "lblMandatoryGenPolicy"
        Me.lblMandatoryGenPolicy.ThemeName = "ControlDefault"
        '
        'DropDownMandatoryScriptsPolicy
        '
        Me.DropDownMandatoryScriptsPolicy.AssociatedControl = Me.MandatoryScriptsPolicyContainer
        Me.DropDownMandatoryScriptsPolicy.Controls.Add(Me.MandatoryScriptsPolicyContainer)
        resources.ApplyResources(Me.DropDownMandatoryScriptsPolicy, "DropDownMandatoryScriptsPolicy")
        Me.DropDownMandatoryScriptsPolicy.Name = "DropDownMandatoryScriptsPolicy"
        Me.DropDownMandatoryScriptsPolicy.ShowTextBox = False
        '
        'btnMandatoryEditGenPolicy
        '
        resources.ApplyResources(Me.btnMandatoryEditGenPolicy, "btnMandatoryEditGenPolicy")
        Me.btnMandatoryEditGenPolicy.LinkColor = System.Drawing.Color.Blue
        Me.btnMandatoryEditGenPolicy.Name = "btnMandatoryEditGenPolicy"
        Me.btnMandatoryEditGenPolicy.TabStop = True
        '
        'lblMandatoryScriptsPolicy
        '
        resources.ApplyResources(Me.lblMandatoryScriptsPolicy, "lblMandatoryScriptsPolicy")
        Me.lblMandatoryScriptsPolicy.Name = "lblMandatoryScriptsPolicy"
        Me.lblMandatoryScriptsPolicy.ThemeName = "ControlDefault"
        '
        'btnMandatoryEditScriptsPolicy
        '
        resources.ApplyResources(Me.btnMandatoryEditScriptsPolicy, "btnMandatoryEditScriptsPolicy")
        Me.btnMandatoryEditScriptsPolicy.LinkColor = System.Drawing.Color.Blue
        Me.btnMandatoryEditScriptsPolicy.Name = "btnMandatoryEditScriptsPolicy"
        Me.btnMandatoryEditScriptsPolicy.TabStop = True
        '
        'lblMandatoryFirstName
        '
        resources.ApplyResources(Me.lblMandatoryFirstName, "lblMandatoryFirstName")
        Me.lblMandatoryFirstName.Name = "lblMandatoryFirstName"
        Me.lblMandatoryFirstName.ThemeName = "ControlDefault"
        '
        'txtMandatoryFirstName
        '
        resources.ApplyResources(Me.txtMandatoryFirstName, "txtMandatoryFirstName")
        Me.txtMandatoryFirstName.Name = "txtMandatoryFirstName"
        Me.txtMandatoryFirstName.ShowClearButton = True
        Me.txtMandatoryFirstName.ThemeName = "ControlDefault"
        '
        'PageAccountInfo
        '
        Me.PageAccountInfo.Controls.Add(Me.chkWithDealer)
        Me.PageAccountInfo.Controls.Add(Me.txtMaxUsers)
        Me.PageAccountInfo.Controls.Add(Me.chkIsWhitelabel)
        Me.PageAccountInfo.Controls.Add(Me.txtLastName)
        Me.PageAccountInfo.Controls.Add(Me.lblFirstName)
        Me.PageAccountInfo.Controls.Add(Me.txtFirstName)
        Me.PageAccountInfo.Controls.Add(Me.lblLastName)
        Me.PageAccountInfo.Controls.Add(Me.txtAccountID)
        Me.PageAccountInfo.Controls.Add(Me.lblAccountID)
        Me.PageAccountInfo.Controls.Add(Me.txtUsername)
        Me.PageAccountInfo.Controls.Add(Me.grpDealerInfo)
        Me.PageAccountInfo.Controls.Add(Me.lblUsername)
        Me.PageAccountInfo.Controls.Add(Me.txtPassword)
        Me.PageAccountInfo.Controls.Add(Me.lblPassword)
        Me.PageAccountInfo.Controls.Add(Me.DropDownTradingType)
        Me.PageAccountInfo.Controls.Add(Me.lblTradingType)
        Me.PageAccountInfo.ItemSize = New System.Drawing.SizeF(119.0!, 28.0!)
        resources.ApplyResources(Me.PageAccountInfo, "PageAccountInfo")
        Me.PageAccountInfo.Name = "PageAccountInfo"
        '
        'chkWithDealer
        '
        resources.ApplyResources(Me.chkWithDealer, "chkWithDealer")
        Me.chkWithDealer.Name = "chkWithDealer"
        Me.chkWithDealer.ThemeName = "ControlDefault"
        '
        'txtMaxUsers
        '
        resources.ApplyResources(Me.txtMaxUsers, "txtMaxUsers")
        Me.txtMaxUsers.Name = "txtMaxUsers"
        Me.txtMaxUsers.ShowClearButton = True
        Me.txtMaxUsers.ThemeName = "ControlDefault"
        '
        'chkIsWhitelabel
        '
        resources.ApplyResources(Me.chkIsWhitelabel, "chkIsWhitelabel")
        Me.chkIsWhitelabel.Name = "chkIsWhitelabel"
        Me.chkIsWhitelabel.ThemeName = "ControlDefault"
        '
        'PagePolicies
        '
        Me.PagePolicies.Controls.Add(Me.btnAgentCommission)
        Me.PagePolicies.Controls.Add(Me.btnEditAgentCommissionPolicies)
        Me.PagePolicies.Controls.Add(Me.DropDownAccountCopierPolicy)
        Me.PagePolicies.Controls.Add(Me.txtAccountCopierAccountId)
        Me.PagePolicies.Controls.Add(Me.btnEditAccountCopierPolicies)
        Me.PagePolicies.Controls.Add(Me.btnAdvancedPolicyAssignment)
        Me.PagePolicies.Controls.Add(Me.DropDownGenericPolicy)
        Me.PagePolicies.Controls.Add(Me.lblGenericPolicy)
        Me.PagePolicies.Controls.Add(Me.lblCopierPolicy)
        Me.PagePolicies.Controls.Add(Me.lblAgentPolicy)
        Me.PagePolicies.Controls.Add(Me.DropDownCurrencyPolicy)
        Me.PagePolicies.Controls.Add(Me.btnEditClientGenericPolicies)
        Me.PagePolicies.Controls.Add(Me.lblCurrencyPolicy)
        Me.PagePolicies.Controls.Add(Me.DropDownRoboPolicy)
        Me.PagePolicies.Controls.Add(Me.btnEditClientCurrenciesPolicies)
        Me.PagePolicies.Controls.Add(Me.btnEditRoboPolicies)
        Me.PagePolicies.Controls.Add(Me.lblRoboPolicy)
        Me.PagePolicies.ItemSize = New System.Drawing.SizeF(53.0!, 28.0!)
        resources.ApplyResources(Me.PagePolicies, "PagePolicies")
        Me.PagePolicies.Name = "PagePolicies"
        '
        'btnAgentCommission
        '
        Me.btnAgentCommission.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnAgentCommission, "btnAgentCommission")
        Me.btnAgentCommission.Name = "btnAgentCommission"
        Me.btnAgentCommission.ThemeName = "ControlDefault"
        '
        'btnEditAgentCommissionPolicies
        '
        resources.ApplyResources(Me.btnEditAgentCommissionPolicies, "btnEditAgentCommissionPolicies")
        Me.btnEditAgentCommissionPolicies.LinkColor = System.Drawing.Color.Blue
        Me.btnEditAgentCommissionPolicies.Name = "btnEditAgentCommissionPolicies"
        Me.btnEditAgentCommissionPolicies.TabStop = True
        '
        'DropDownAccountCopierPolicy
        '
        Me.DropDownAccountCopierPolicy.AssociatedControl = Me.CopierContainer
        Me.DropDownAccountCopierPolicy.Controls.Add(Me.CopierContainer)
        resources.ApplyResources(Me.DropDownAccountCopierPolicy, "DropDownAccountCopierPolicy")
        Me.DropDownAccountCopierPolicy.Name = "DropDownAccountCopierPolicy"
        Me.DropDownAccountCopierPolicy.ShowTextBox = False
        '
        'txtAccountCopierAccountId
        '
        resources.ApplyResources(Me.txtAccountCopierAccountId, "txtAccountCopierAccountId")
        Me.txtAccountCopierAccountId.Name = "txtAccountCopierAccountId"
        Me.txtAccountCopierAccountId.ShowClearButton = True
        Me.txtAccountCopierAccountId.ThemeName = "ControlDefault"
        '
        'btnEditAccountCopierPolicies
        '
        resources.ApplyResources(Me.btnEditAccountCopierPolicies, "btnEditAccountCopierPolicies")
        Me.btnEditAccountCopierPolicies.LinkColor = System.Drawing.Color.Blue
        Me.btnEditAccountCopierPolicies.Name = "btnEditAccountCopierPolicies"
        Me.btnEditAccountCopierPolicies.TabStop = True
        '
        'lblCopierPolicy
        '
        resources.ApplyResources(Me.lblCopierPolicy, "lblCopierPolicy")
        Me.lblCopierPolicy.Name = "lblCopierPolicy"
        Me.lblCopierPolicy.ThemeName = "ControlDefault"
        '
        'lblAgentPolicy
        '
        resources.ApplyResources(Me.lblAgentPolicy, "lblAgentPolicy")
        Me.lblAgentPolicy.Name = "lblAgentPolicy"
        Me.lblAgentPolicy.ThemeName = "ControlDefault"
        '
        'PagePercentages
        '
        Me.PagePercentages.Controls.Add(Me.lblPercentage1)
        Me.PagePercentages.Controls.Add(Me.lblPercentage2)
        Me.PagePercentages.Controls.Add(Me.txtPercentage1)
        Me.PagePercentages.Controls.Add(Me.txtPercentage2)
        Me.PagePercentages.Controls.Add(Me.lblPercentage3)
        Me.PagePercentages.Controls.Add(Me.txtPercentage4)
        Me.PagePercentages.Controls.Add(Me.txtPercentage3)
        Me.PagePercentages.Controls.Add(Me.lblPercentage4)
        Me.PagePercentages.ItemSize = New System.Drawing.SizeF(108.0!, 28.0!)
        resources.ApplyResources(Me.PagePercentages, "PagePercentages")
        Me.PagePercentages.Name = "PagePercentages"
        '
        'PageYesNo
        '
        Me.PageYesNo.Controls.Add(Me.FPCheckboxes)
        Me.PageYesNo.ItemSize = New System.Drawing.SizeF(107.0!, 28.0!)
        resources.ApplyResources(Me.PageYesNo, "PageYesNo")
        Me.PageYesNo.Name = "PageYesNo"
        '
        'PageContactInfo
        '
        Me.PageContactInfo.Controls.Add(Me.txtEmail)
        Me.PageContactInfo.Controls.Add(Me.lblEmail)
        Me.PageContactInfo.Controls.Add(Me.DropDownCountry)
        Me.PageContactInfo.Controls.Add(Me.lblCountry)
        Me.PageContactInfo.Controls.Add(Me.txtMobile)
        Me.PageContactInfo.Controls.Add(Me.lblMobile)
        Me.PageContactInfo.Controls.Add(Me.txtTelePass)
        Me.PageContactInfo.Controls.Add(Me.lblTelePass)
        Me.PageContactInfo.Controls.Add(Me.txtAddress)
        Me.PageContactInfo.Controls.Add(Me.lblAddress)
        Me.PageContactInfo.ItemSize = New System.Drawing.SizeF(117.0!, 28.0!)
        resources.ApplyResources(Me.PageContactInfo, "PageContactInfo")
        Me.PageContactInfo.Name = "PageContactInfo"
        '
        'PageOthers
        '
        Me.PageOthers.Controls.Add(Me.txtInvestorPassword)
        Me.PageOthers.Controls.Add(Me.lblInvestorPassword)
        Me.PageOthers.Controls.Add(Me.DropDownCurrencies)
        Me.PageOthers.Controls.Add(Me.lblCurrency)
        Me.PageOthers.Controls.Add(Me.txtBlockTrade)
        Me.PageOthers.Controls.Add(Me.lblAccountPrefix)
        Me.PageOthers.Controls.Add(Me.lblBlockTrade)
        Me.PageOthers.Controls.Add(Me.txtAccountPrefix)
        Me.PageOthers.Controls.Add(Me.txtSecondPassword)
        Me.PageOthers.Controls.Add(Me.lblLoanPercentage)
        Me.PageOthers.Controls.Add(Me.lblSecondPass)
        Me.PageOthers.Controls.Add(Me.txtLoanPercentage)
        Me.PageOthers.Controls.Add(Me.txtScriptSign)
        Me.PageOthers.Controls.Add(Me.lblScriptSign)
        Me.PageOthers.ItemSize = New System.Drawing.SizeF(50.0!, 28.0!)
        resources.ApplyResources(Me.PageOthers, "PageOthers")
        Me.PageOthers.Name = "PageOthers"
        '
        'txtInvestorPassword
        '
        resources.ApplyResources(Me.txtInvestorPassword, "txtInvestorPassword")
        Me.txtInvestorPassword.Name = "txtInvestorPassword"
        Me.txtInvestorPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtInvestorPassword.ShowClearButton = True
        Me.txtInvestorPassword.ThemeName = "ControlDefault"
        '
        'lblInvestorPassword
        '
        resources.ApplyResources(Me.lblInvestorPassword, "lblInvestorPassword")
        Me.lblInvestorPassword.Name = "lblInvestorPassword"
        Me.lblInvestorPassword.ThemeName = "ControlDefault"
        '
        'DropDownCurrencies
        '
        Me.DropDownCurrencies.AllowShowFocusCues = True
        Me.DropDownCurrencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.DropDownCurrencies.DropDownAnimationEnabled = True
        resources.ApplyResources(Me.DropDownCurrencies, "DropDownCurrencies")
        Me.DropDownCurrencies.Name = "DropDownCurrencies"
        Me.DropDownCurrencies.ThemeName = "ControlDefault"
        '
        'lblCurrency
        '
        resources.ApplyResources(Me.lblCurrency, "lblCurrency")
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.ThemeName = "ControlDefault"
        '
        'DropDownMultiEdit
        '
        resources.ApplyResources(Me.DropDownMultiEdit, "DropDownMultiEdit")
        Me.DropDownMultiEdit.DropDownAnimationEnabled = True
        Me.DropDownMultiEdit.Name = "DropDownMultiEdit"
        '
        'grpMultiEdit
        '
        Me.grpMultiEdit.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpMultiEdit.Controls.Add(Me.DropDownMultiEdit)
        resources.ApplyResources(Me.grpMultiEdit, "grpMultiEdit")
        Me.grpMultiEdit.ForeColor = System.Drawing.Color.Red
        Me.grpMultiEdit.Name = "grpMultiEdit"
        '
        'chkMandatoryIsVerified
        '
        resources.ApplyResources(Me.chkMandatoryIsVerified, "chkMandatoryIsVerified")
        Me.chkMandatoryIsVerified.Name = "chkMandatoryIsVerified"
        Me.chkMandatoryIsVerified.ThemeName = "ControlDefault"
        '
        'chkIsVerified
        '
        resources.ApplyResources(Me.chkIsVerified, "chkIsVerified")
        Me.chkIsVerified.Name = "chkIsVerified"
        Me.chkIsVerified.ThemeName = "ControlDefault"
        '
        'frmNewEditClient
        '
        Me.AcceptButton = Me.btnSubmit
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.PageViewControls)
        Me.Controls.Add(Me.grpMultiEdit)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSubmit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewEditClient"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.ThemeName = "ControlDefault"
        CType(Me.CurrencyPolicyContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CurrencyPolicyContainer.ResumeLayout(False)
        CType(Me.RoboContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RoboContainer.ResumeLayout(False)
        CType(Me.CopierContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CopierContainer.ResumeLayout(False)
        CType(Me.MandatoryScriptsPolicyContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MandatoryScriptsPolicyContainer.ResumeLayout(False)
        CType(Me.btnAdvancedPolicyAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreLiq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkForceChangePW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccountID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOffice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelePass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTelePass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMobile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownTradingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTradingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrencyPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNote.ResumeLayout(False)
        Me.lblNote.PerformLayout()
        CType(Me.txtAccountID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDealerInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDealerInfo.ResumeLayout(False)
        Me.grpDealerInfo.PerformLayout()
        CType(Me.DropDownDealerCurPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealerCurPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownDealerGenPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealerGenericPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDealerPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealerPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDealerUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDealerUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsMultiSession, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRoboPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBlockTrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBlockTrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidateMoneyBeforeEntry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkValidateMoneyBeforeClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentage4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPercentage4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentage3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPercentage3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentage1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPercentage1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPercentage2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk2FA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientExecution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCanTransferMoney, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecondPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSecondPass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FPCheckboxes.ResumeLayout(False)
        Me.FPCheckboxes.PerformLayout()
        CType(Me.chkCanTransferPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCloseOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoSellAtLoss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableCashDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableEntryOrders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreBlockTradeIfInLoss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencyPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownCurrencyPolicy.ResumeLayout(False)
        Me.DropDownCurrencyPolicy.PerformLayout()
        CType(Me.DropDownRoboPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownRoboPolicy.ResumeLayout(False)
        Me.DropDownRoboPolicy.PerformLayout()
        CType(Me.txtScriptSign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblScriptSign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoanPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLoanPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAccountPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountPrefix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PageViewControls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageViewControls.ResumeLayout(False)
        Me.PageMandatory.ResumeLayout(False)
        Me.PageMandatory.PerformLayout()
        CType(Me.chkMandatorySendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMandatoryUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMandatoryUsername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMandatoryPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMandatoryPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMandatoryCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMandatoryCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMandatoryGenPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMandatoryGenPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMandatoryScriptsPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownMandatoryScriptsPolicy.ResumeLayout(False)
        Me.DropDownMandatoryScriptsPolicy.PerformLayout()
        CType(Me.lblMandatoryScriptsPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMandatoryFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMandatoryFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageAccountInfo.ResumeLayout(False)
        Me.PageAccountInfo.PerformLayout()
        CType(Me.chkWithDealer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsWhitelabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PagePolicies.ResumeLayout(False)
        Me.PagePolicies.PerformLayout()
        CType(Me.btnAgentCommission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownAccountCopierPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DropDownAccountCopierPolicy.ResumeLayout(False)
        Me.DropDownAccountCopierPolicy.PerformLayout()
        CType(Me.txtAccountCopierAccountId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCopierPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAgentPolicy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PagePercentages.ResumeLayout(False)
        Me.PagePercentages.PerformLayout()
        Me.PageYesNo.ResumeLayout(False)
        Me.PageContactInfo.ResumeLayout(False)
        Me.PageContactInfo.PerformLayout()
        Me.PageOthers.ResumeLayout(False)
        Me.PageOthers.PerformLayout()
        CType(Me.txtInvestorPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInvestorPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownCurrencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DropDownMultiEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMultiEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMultiEdit.ResumeLayout(False)
        Me.grpMultiEdit.PerformLayout()
        CType(Me.chkMandatoryIsVerified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsVerified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
